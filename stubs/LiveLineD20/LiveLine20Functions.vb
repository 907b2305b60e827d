' Stand-in for the outside LiveLineD20 framework: the module LiveLine20Functions (error display, text
' formatting, rounding, small file helpers, status/validation helpers, wait window, access log,
' super-admin check, and the Encrypt/Decrypt pair used for settings files). Written from the callers in src/.

Namespace LiveLineD20

    Public Module LiveLine20Functions

        Public Enum FormatType
            Amount = 1
            CurrencyDecimal = 2
            FTDecimal = 3
            Money = 4
            DoubleNumber = 5
            AsCurrencyText = 6
            ShortDatePro = 7
            DateAutoIDSalesMaster = 8
        End Enum

        Public Enum TextCase
            NoCase = 0
        End Enum

        ''' <summary>1 = "Upper" (ceiling), 2 = "Lower" (floor), as stored in NetAmountRoundTypeID; 0 = nearest.</summary>
        Public Enum RoundType
            RoundNormally = 0
            DollarRoundOff = 1
            RoundToNearestHundred = 2
        End Enum

        Public Enum InputType
            Alphabet_OnlySpace = 1
        End Enum

        ''' <summary>The right a "super admin" must hold (AppEnums.AccessRights.CONFIGURATION_MANAGE_USERS).</summary>
        Public SARightID As Integer = 400

        ''' <summary>True when no window may be shown: DORDERO_NO_UI=1; on Linux/Mac no DISPLAY; on Windows a
        ''' non-interactive session. (Mono always reports UserInteractive False, so it is only asked on Windows.)</summary>
        Public Function NoUI() As Boolean
            Try
                If Environment.GetEnvironmentVariable("DORDERO_NO_UI") = "1" Then Return True
                If Environment.OSVersion.Platform = PlatformID.Unix OrElse Environment.OSVersion.Platform = PlatformID.MacOSX Then
                    Return String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY"))
                End If
                Return Not SystemInformation.UserInteractive
            Catch
                Return True
            End Try
        End Function

        Public Sub ShowError(ByVal objErr As ErrObject)
            Try
                Dim text As String = "Error"
                If objErr IsNot Nothing Then
                    text = "Error " & objErr.Number & ": " & objErr.Description
                    Dim ex As Exception = objErr.GetException()
                    If ex IsNot Nothing AndAlso ex.TargetSite IsNot Nothing Then text &= " [" & ex.TargetSite.DeclaringType.Name & "." & ex.TargetSite.Name & "]"
                End If
                If NoUI() Then
                    Console.Error.WriteLine(text)
                Else
                    MessageBox.Show(text, "DordeRo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Catch
                Try : Console.Error.WriteLine("ShowError failed") : Catch : End Try
            End Try
        End Sub

        Private Function ToDouble(ByVal value As Object) As Double
            If value Is Nothing OrElse IsDBNull(value) Then Return 0
            If TypeOf value Is String Then
                Dim d As Double
                If Double.TryParse(CStr(value).Replace(",", ""), NumberStyles.Any, CultureInfo.InvariantCulture, d) Then Return d
                Return Val(value)
            End If
            Return CDbl(value)
        End Function

        Private Function ToDate(ByVal value As Object, ByRef result As Date) As Boolean
            If value Is Nothing OrElse IsDBNull(value) Then Return False
            If TypeOf value Is Date Then result = CDate(value) : Return True
            If TypeOf value Is String Then
                If Date.TryParse(CStr(value), CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, result) Then Return True
                If Date.TryParse(CStr(value), CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, result) Then Return True
            End If
            Return False
        End Function

        ''' <summary>Amount/DoubleNumber: plain fixed decimals; CurrencyDecimal/FTDecimal/Money/AsCurrencyText:
        ''' grouped; ShortDatePro or a date with type 0: "dd MMM yyyy"; DateAutoIDSalesMaster: "yyyy-MM-dd".</summary>
        Public Function FormatText(ByVal value As Object, Optional ByVal type As FormatType = 0, Optional ByVal digits As Object = 2) As String
            Dim inv As CultureInfo = CultureInfo.InvariantCulture
            Dim n As Integer = 2
            If TypeOf digits Is TextCase Then n = 2 Else n = CInt(Val(digits))
            If n < 0 Then n = 0
            Dim d As Date
            Select Case type
                Case FormatType.ShortDatePro
                    If ToDate(value, d) Then Return d.ToString("dd MMM yyyy", inv)
                    Return If(value Is Nothing, "", value.ToString())
                Case FormatType.DateAutoIDSalesMaster
                    If ToDate(value, d) Then Return d.ToString("yyyy-MM-dd", inv)
                    Return If(value Is Nothing, "", value.ToString())
                Case FormatType.Amount, FormatType.DoubleNumber
                    Return ToDouble(value).ToString("F" & n, inv)
                Case FormatType.CurrencyDecimal, FormatType.FTDecimal, FormatType.Money, FormatType.AsCurrencyText
                    Return ToDouble(value).ToString("N" & n, inv)
                Case Else
                    If TypeOf value Is Date OrElse (TypeOf value Is String AndAlso Not IsNumeric(value) AndAlso ToDate(value, d)) Then
                        ToDate(value, d)
                        Return d.ToString("dd MMM yyyy", inv)
                    End If
                    Return ToDouble(value).ToString("F" & n, inv)
            End Select
        End Function

        ''' <summary>Rounds to digits decimals: RoundNormally nearest (half away from zero),
        ''' DollarRoundOff (1, "Upper") up, RoundToNearestHundred (2, "Lower") down.</summary>
        Public Function Round(ByVal value As Object, Optional ByVal type As RoundType = RoundType.RoundNormally, Optional ByVal digits As Object = 2) As Double
            Dim v As Double = ToDouble(value)
            Dim n As Integer = CInt(Val(digits))
            If n < 0 Then n = 0
            Dim f As Double = Math.Pow(10, n)
            ' The scaled value is first cut to 6 places so 12.34 * 100 = 1233.9999999 counts as 1234.
            Dim s As Double = Math.Round(v * f, 6)
            Select Case CInt(type)
                Case RoundType.DollarRoundOff : Return Math.Ceiling(s) / f
                Case RoundType.RoundToNearestHundred : Return Math.Floor(s) / f
                Case Else : Return Math.Round(s, MidpointRounding.AwayFromZero) / f
            End Select
        End Function

        ''' <summary>The file's text split on the separator; Nothing when the file is missing.</summary>
        Public Function ReadFile(ByVal path As String, Optional ByVal separator As String = vbNewLine) As String()
            If path Is Nothing Then Return Nothing
            path = BesideProgram(path)
            If Not File.Exists(path) Then Return Nothing
            Dim text As String = File.ReadAllText(path)
            If String.IsNullOrEmpty(separator) Then separator = vbNewLine
            If text.EndsWith(separator) Then text = text.Substring(0, text.Length - separator.Length)
            If text.Length = 0 Then Return New String() {}
            Return text.Split(New String() {separator}, StringSplitOptions.None)
        End Function

        ''' <summary>A name without a folder is taken from the program's folder, its working folder under Windows.</summary>
        Private Function BesideProgram(ByVal path As String) As String
            If IO.Path.GetFileName(path) <> path Then Return path
            Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, path)
        End Function

        ''' <summary>Writes the text, creating the folder; overwrite False appends.</summary>
        Public Sub WriteFile(ByVal path As String, ByVal text As String, Optional ByVal overwrite As Boolean = True)
            path = BesideProgram(path)
            Dim folder As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(path))
            If Not String.IsNullOrEmpty(folder) Then Directory.CreateDirectory(folder)
            If overwrite Then File.WriteAllText(path, text) Else File.AppendAllText(path, text)
        End Sub

        ''' <summary>Shows the text in the label in the colour; refresh True repaints the label at once.</summary>
        Public Sub DisplayStatusMessage(ByVal message As String, ByVal label As Control, ByVal color As Color, Optional ByVal refresh As Boolean = False)
            If label Is Nothing Then Exit Sub
            label.Text = message
            label.ForeColor = color
            If refresh Then label.Refresh()
        End Sub

        ''' <summary>False (and the message shown in red) when the text is empty or only spaces.</summary>
        Public Function ValidateTextInput(ByVal input As Control, ByVal message As String, ByVal status As Control, Optional ByVal type As InputType = 0) As Boolean
            If input IsNot Nothing AndAlso input.Text.Trim().Length > 0 Then
                DisplayStatusMessage("", status, Color.Green)
                Return True
            End If
            DisplayStatusMessage(message, status, Color.Red)
            If input IsNot Nothing AndAlso input.CanFocus Then input.Focus()
            Return False
        End Function

        ''' <summary>Shows (True) or closes (False) a modeless wait window kept in objWait.</summary>
        Public Sub ShowWait(ByRef objWait As Object, ByVal show As Boolean, Optional ByVal text As String = "Please Wait ...")
            Try
                Dim f As Form = TryCast(objWait, Form)
                If Not show Then
                    If f IsNot Nothing AndAlso Not f.IsDisposed Then f.Close() : f.Dispose()
                    objWait = Nothing
                    Exit Sub
                End If
                If NoUI() Then Exit Sub
                If f Is Nothing OrElse f.IsDisposed Then
                    f = New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .StartPosition = FormStartPosition.CenterScreen,
                                       .Size = New Size(300, 90), .TopMost = True, .ShowInTaskbar = False, .ControlBox = False}
                    f.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Name = "lblWait"})
                    objWait = f
                End If
                f.Text = text
                f.Controls("lblWait").Text = text
                f.Show()
                f.Refresh()
            Catch
            End Try
        End Sub

        ''' <summary>Writes an audit row into ST_AccessLog.</summary>
        Public Sub UpdateAccessLog(ByVal recordID As Object, ByVal userID As Object, ByVal signature As Object)
            DLLObjects.DB.Run("INSERT INTO ST_AccessLog(RecordID,UserInfoAutoID,AuthenticationSignature,LogDateTime) VALUES(@p0,@p1,@p2,NOW())",
                              If(recordID Is Nothing, "", recordID.ToString()), If(userID Is Nothing, "", userID.ToString()), If(signature Is Nothing, "", signature.ToString()))
        End Sub

        ''' <summary>Asks for the name and password of a user holding right SARightID.</summary>
        Public Function AskSAAuthentication() As Boolean
            Dim f As New Authentication(SARightID, False)
            f.ShowDialog()
            Return f.GetResults.ReturnType = MyReturnType.Successful
        End Function

        Private Function KeyBytes(ByVal key As String) As Byte()
            Using sha As SHA256 = SHA256.Create()
                Return sha.ComputeHash(Encoding.UTF8.GetBytes(If(key, "")))
            End Using
        End Function

        ''' <summary>AES-256-CBC, key = SHA256(UTF-8 key), output Base64(IV(16) + cipher).</summary>
        Public Function Encrypt(ByVal plainText As String, ByVal key As String) As String
            Using aes As Aes = Aes.Create()
                aes.Key = KeyBytes(key)
                aes.GenerateIV()
                Using enc As ICryptoTransform = aes.CreateEncryptor()
                    Dim data As Byte() = Encoding.UTF8.GetBytes(If(plainText, ""))
                    Dim cipher As Byte() = enc.TransformFinalBlock(data, 0, data.Length)
                    Dim all(aes.IV.Length + cipher.Length - 1) As Byte
                    aes.IV.CopyTo(all, 0)
                    cipher.CopyTo(all, aes.IV.Length)
                    Return Convert.ToBase64String(all)
                End Using
            End Using
        End Function

        Public Function Decrypt(ByVal cipherText As String, ByVal key As String) As String
            Dim all As Byte() = Convert.FromBase64String(cipherText.Trim())
            Using aes As Aes = Aes.Create()
                aes.Key = KeyBytes(key)
                Dim iv(15) As Byte
                Array.Copy(all, 0, iv, 0, 16)
                aes.IV = iv
                Using dec As ICryptoTransform = aes.CreateDecryptor()
                    Return Encoding.UTF8.GetString(dec.TransformFinalBlock(all, 16, all.Length - 16))
                End Using
            End Using
        End Function

    End Module

End Namespace
