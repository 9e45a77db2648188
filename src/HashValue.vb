''' <summary>
''' 生成16位散列值
''' </summary>
Module HashValue
    ''' <summary>
    ''' 生成一个随机字串。
    ''' </summary>
    ''' <param name="cmdArgs">命令行参数集。</param>
    ''' <remarks>
    ''' 以下命令行参数用于生成不同的字串：
    '''   /?：显示帮助信息
    '''   缺省：生成一个16位大写字母及数字的随机字串
    '''   [Length]：生成指定长度的字串，缺省为16，建议使用缺省值，因为大字符串不易从控制台中复制
    '''   [Time]：生成指定次数的字串，缺省为1
    ''' 例如：
    '''   HashValue /?：显示帮助信息
    '''   HashValue：生成一个16位大写字母及数字的随机字串
    '''   HashValue 16：同上
    '''   HashValue 16 1：同上
    '''   HashValue 32：生成一个32位大写字母及数字的随机字串
    '''   HashValue 32 2：生成两个32位大写字母及数字的随机字串
    ''' </remarks>
    Sub Main(ByVal cmdArgs() As String)
        Randomize()

        If cmdArgs.Length > 0 Then
            If UCase(cmdArgs(0)) = "/?" Then
                Console.WriteLine("张三制作——散列值生成工具")
                Console.WriteLine("用法：")
                Console.WriteLine(vbTab & "HashValue" & vbTab & "[Length]" & vbTab & "[Time]")
                Console.WriteLine(vbTab & "Length" & vbTab & vbTab & "指定散列值的长度，默认为16")
                Console.WriteLine(vbTab & "Time" & vbTab & vbTab & "指定打印散列值的个数，默认为1")
            Else
                ' A non-numeric first argument falls back to 16. A length of zero or less makes
                ' the inner loop run no times, so each pass prints only a blank line.
                Dim L As Long
                If IsNumeric(cmdArgs(0)) Then
                    L = cmdArgs(0)
                Else
                    L = 16
                End If

                Dim T As Long
                If cmdArgs.Length > 1 Then
                    If IsNumeric(cmdArgs(1)) Then
                        T = cmdArgs(1)
                    Else
                        T = 1
                    End If
                Else
                    T = 1
                End If

                Dim I As Long
                Dim J As Long
                ' Each outer pass prints L characters and then ends the line. T of zero or less
                ' prints nothing at all.
                For I = 1 To T
                    For J = 1 To L
                        WriteHashValue()
                    Next

                    Console.WriteLine()
                Next
            End If
        Else
            ' With no arguments, the output matches "HashValue 16 1".
            Dim I As Long
            For I = 1 To 16
                WriteHashValue()
            Next

            Console.WriteLine()
        End If
    End Sub

    ''' <summary>
    ''' One shared cryptographic generator serves every WriteHashValue call.
    ''' </summary>
    Private ReadOnly Rng As New System.Security.Cryptography.RNGCryptoServiceProvider()

    Sub WriteHashValue()
        Dim B(0) As Byte
        ' Because 252 is 7 × 36, bytes 0–251 give each of the 36 characters exactly seven byte
        ' values. Bytes 252–255 are drawn again so no character is favoured.
        Do
            Rng.GetBytes(B)
        Loop While B(0) >= 252

        ' Mid is 1-based, hence the +1. For example, byte 40 gives 40 Mod 36 = 4, then position 5,
        ' which is "E".
        Console.Write(Mid("ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789", (B(0) Mod 36) + 1, 1))
    End Sub
End Module
