Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Holds the start-up licence checks: it reads and creates the registration values under the
''' current user's registry key, prompts for missing registration data, and checks the signup,
''' expiry and version values. It also exports the key tree and checks a marker file beside the
''' executable.
''' </summary>
Public Class Registration_cls
    ''' <summary>
    ''' Hold the company name and contact person typed in LocalRegistryGetSet, between its input
    ''' prompts and its registry writes.
    ''' </summary>
    Dim sEntityNm, sCPName As String
#Region "Initial"
    ''' <summary>
    ''' Entry point of the check: ReadVersionRegistry fills the global values from the registry,
    ''' this method decrypts them and validates them, then ReadEntityMstRegistry supplies the
    ''' company details. Any failure ends the whole process through End rather than returning.
    ''' </summary>
    Public Sub CheckREgistration()
        Try

            ' ReadVersionRegistry returns Nothing when the user leaves the registration dialog
            ' without an activation code, so this branch is only taken after a serial and an
            ' activation number are both stored.
            If Not String.IsNullOrEmpty(Me.ReadVersionRegistry) Then

                ' The globals still hold the encrypted registry text at this point and are
                ' overwritten with plain text, so later code sees only decrypted values.
                gSerialno = DecryptText(gSerialno)
                gActivationNo = DecryptText(gActivationNo)
                sprdfrom = DecryptText(sprdfrom)
                sPrdTo = DecryptText(sPrdTo)
                sCV = DecryptText(sCV)
                ' Today's UTC date is passed as short-date text and parsed back by DateValue, so
                ' both dates depend on the current culture's date format.
                If (Not LocalValidation(DateTime.UtcNow.ToShortDateString, sprdfrom, sPrdTo, sCV)) Then
                    End
                End If
                '-------------ENTITY READ REGISTRY ----------------------------------
                Call ReadEntityMstRegistry()

                ' ReadEntityMstRegistry has already set CompanyName and ContactPerson; this block
                ' fills in the rest and repeats those two.
                With RegistryDetails
                    .Serialno = gSerialno
                    .ActivationNo = gActivationNo
                    .CompanyName = gstrCompany
                    .ContactPerson = gContactPerson
                    .ExpiryDate = sPrdTo
                    .SignupDate = sprdfrom
                    .Version = sCV
                End With
            Else
                End
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Public Function ReadVersionRegistry() As String
        Try
            ' Each pass re-reads every value from the registry. The loop only leaves through Exit
            ' While, when a serial and a non-empty activation number exist and the activation
            ' number does not begin with the serial. Otherwise it leaves through Exit Function
            ' after an empty dialog.
            While True
                gSerialno = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\ZALBETOR\NseindiaCorpAnn\Version", "Serialno", String.Empty))
                gActivationNo = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\ZALBETOR\NseindiaCorpAnn\Version", "ActNo", String.Empty))
                sCV = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\ZALBETOR\NseindiaCorpAnn\Version", "CV", String.Empty))
                sprdfrom = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\ZALBETOR\NseindiaCorpAnn\Version", "from", String.Empty))
                sPrdTo = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\ZALBETOR\NseindiaCorpAnn\Version", "to", String.Empty))

                If String.IsNullOrEmpty(gSerialno) Then
                    ' A new serial is the GUID's 32 hex digits with the dashes removed and the
                    ' letters upper-cased. It is then encrypted and is only placed in the dialog's
                    ' text box here, not in the registry.
                    gSerialno = Guid.NewGuid.ToString.Replace("-", "").ToUpper()
                    gSerialno = EncryptText(gSerialno)
                    RegistrationFails = True
                    fRegistration.txtSerialNo.Text = gSerialno
                    fRegistration.ShowDialog()

                    ' An empty activation code after the dialog means the user gave up. Setting
                    ' gSerialno to Nothing makes the function return Nothing, which
                    ' CheckREgistration treats as a failed registration.
                    If String.IsNullOrEmpty(fRegistration.txtActivationCode.Text) Then
                        MsgBox("Plese send this serial no to " & Application.CompanyName & " for License Key.", MsgBoxStyle.Exclamation)
                        gSerialno = Nothing
                        Exit Function
                    Else
                        'continue loop
                    End If
                Else
                    ' Left returns the whole activation number when it is shorter than the serial.
                    ' An activation number equal to or starting with the serial is therefore
                    ' rejected, and the stored ActNo is cleared before the dialog is shown.
                    If Left(gActivationNo, Len(gSerialno)) = gSerialno Then
                        Call Registry.SetValue("HKEY_CURRENT_USER\Software\ZALBETOR\NseindiaCorpAnn\Version", "ActNo", String.Empty)
                        RegistrationFails = True
                        fRegistration.txtSerialNo.Text = gSerialno
                        fRegistration.ShowDialog()
                        If String.IsNullOrEmpty(fRegistration.txtActivationCode.Text) Then
                            MsgBox("Plese send this serial no to " & Application.CompanyName & " for License Key.", MsgBoxStyle.Exclamation)
                            gSerialno = Nothing
                            Exit Function
                        Else
                            'continue loop
                        End If
                    ElseIf String.IsNullOrEmpty(gActivationNo) Then
                        RegistrationFails = True
                        fRegistration.txtSerialNo.Text = gSerialno
                        fRegistration.ShowDialog()
                        If String.IsNullOrEmpty(fRegistration.txtActivationCode.Text) Then
                            MsgBox("Plese send this serial no to " & Application.CompanyName & " for License Key.", MsgBoxStyle.Exclamation)
                            gSerialno = Nothing
                            Exit Function
                        Else
                            'continue loop
                        End If
                    Else
                        'Proceed, do nothing
                        Exit While
                    End If
                End If
            End While

            ' The dialog is disposed only on the success path; the Exit Function paths leave it
            ' undisposed.
            fRegistration.Dispose()

            Return gSerialno
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub ReadEntityMstRegistry()
        Try
            ' The loop repeats until ENTNM is non-empty. LocalRegistryGetSet writes that value, so
            ' the next pass reads it back and exits.
            While True
                gstrCompany = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\ZALBETOR\NseindiaCorpAnn\EntityMst", "ENTNM", String.Empty))
                gContactPerson = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\ZALBETOR\NseindiaCorpAnn\EntityMst", "CPNM", String.Empty))

                If String.IsNullOrEmpty(gstrCompany) Then
                    LocalRegistryGetSet()
                Else
                    Exit While
                End If
            End While

            With RegistryDetails
                .CompanyName = gstrCompany
                .ContactPerson = gContactPerson

            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub LocalRegistryGetSet()
        Try

            While True
                ' InputBox returns an empty string both on Cancel and on blank input. Both cases
                ' lead to the abort question, and Yes ends the process.
                sEntityNm = InputBox("Enter Your Company Name", "Registration")
                If Not String.IsNullOrEmpty(sEntityNm) Then
                    Exit While
                ElseIf MessageBox.Show("Do you want to abort?", "Abort", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    End
                Else
                    'continue loop
                End If
            End While
            ' The company name is stored upper-cased, so ReadEntityMstRegistry always reads it
            ' back in capitals.
            Call Registry.SetValue("HKEY_CURRENT_USER\Software\ZALBETOR\NseindiaCorpAnn\EntityMst", "ENTNM", sEntityNm.ToUpper)

            ' The contact person is not checked, so an empty answer is stored as an empty value
            ' and accepted.
            sCPName = InputBox("Enter Contact Person", "Registration")
            Call Registry.SetValue("HKEY_CURRENT_USER\Software\ZALBETOR\NseindiaCorpAnn\EntityMst", "CPNM", sCPName.ToUpper)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows its message and returns False:
    ''' missing dates, then version mismatch, then expiry.
    ''' </summary>
    Function LocalValidation(ByVal ServerDate As String, ByVal sSignUpDt As String, ByVal sExpiryDt As String, ByVal sCV As String) As Boolean
        Try

            If String.IsNullOrEmpty(sSignUpDt) Or String.IsNullOrEmpty(sExpiryDt) Then
                MsgBox("PLEASE ! contact " & Application.CompanyName & "." & vbCrLf & vbCrLf & "Registration Is Improper", MsgBoxStyle.Exclamation)
                Return False
            End If

            If sCV.Trim <> Application.ProductVersion Then
                ' The failure flag is set before the registration form opens.
                VersionFails = True
                MsgBox("Sorry ! You are using Older Version. " & vbCrLf & "Kindly Contact " & Application.CompanyName & " Or Download from the given site address." & vbCrLf & vbCrLf & "It will abort.", MsgBoxStyle.Exclamation)
                fRegistration.ShowDialog()
                Return False
            End If

            ' The comparison uses >=, so the licence already fails on the expiry day itself, not
            ' only after it.
            If DateValue(ServerDate) >= DateValue(sExpiryDt) Then
                ExpiryFails = True
                MsgBox("Validity Period Expired on (" & sExpiryDt & ")." & vbCrLf & vbCrLf & "Contact " & Application.CompanyName & "." & vbCrLf & vbCrLf & "E-mail : support@vendor.example", MsgBoxStyle.Critical)
                fRegistration.ShowDialog()
                Return False
            End If

            Return True


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes the application's whole key tree under the current user's hive to a .reg file in the
    ''' startup folder, using regedit's /e switch. Errors are shown in a message box instead of
    ''' being passed to the caller.
    ''' </summary>
    Sub RegeditExport()
        Dim proc As Process = New Process
        Try
            Dim _FullPathReg As String

            ' Registry.CurrentUser.Name is "HKEY_CURRENT_USER", which gives regedit the full key
            ' path.
            _FullPathReg = Registry.CurrentUser.Name & "\Software\ZALBETOR\NseindiaCorpAnn"
            'Export the registry key to the file
            proc.StartInfo.FileName = Environ("windir") & "\REGEDIT.exe"
            Dim strExportPath As String = Application.StartupPath & "\ecsproreg.reg"
            proc.StartInfo.UseShellExecute = False
            ' Process.Start returns a new Process that replaces the one created above, and its
            ' return value can be Nothing, hence the check that follows.
            proc = Process.Start(proc.StartInfo.FileName, "/e """ & strExportPath & """ " & _FullPathReg)
            If proc IsNot Nothing Then
                ' Waiting for regedit to exit makes the "Exported" message appear only after the
                ' file has been written.
                proc.WaitForExit()
            End If
            MsgBox("Exported", MsgBoxStyle.Information)


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            If proc IsNot Nothing Then
                proc.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A missing marker file ends the process. A marker whose text equals the hash code of the
    ''' decrypted CompanyDetails.ActNo returns True. On a mismatch, a wrong verification code
    ''' returns False, and no code ends the process.
    ''' </summary>
    Function VerifyPiracy() As Boolean
        Try
            If Not File.Exists(Application.StartupPath & "\" & Application.ProductName & ".vshost.exe.cnv") Then
                MsgBox("This copy of " & Application.ProductName & " in not geniune", MsgBoxStyle.Critical)
                End
            Else
                Using r As New StreamReader(Application.StartupPath & "\" & Application.ProductName & ".vshost.exe.cnv")
                    ' The file text is compared with an Integer hash code, so Visual Basic
                    ' converts between the two types before comparing them.
                    If r.ReadToEnd <> DecryptText(CompanyDetails.ActNo).ToString.GetHashCode Then
                        MsgBox("This copy of " & Application.ProductName & " in not geniune", MsgBoxStyle.Critical)
                        Dim sRes As String = InputBox(Prompt:="Enter Two-step verification code", Title:="Two-step verification")
                        If String.IsNullOrEmpty(sRes) Then
                            End
                        Else
                            ' The entered code is decrypted and must equal a fixed value; a match
                            ' falls through to rewrite the marker file.
                            If DecryptText(sRes).Equals("159346") Then
                                'allow
                            Else
                                MsgBox("Invalid code", MsgBoxStyle.Critical)
                                Return False
                            End If
                        End If
                    Else
                        Return True
                    End If
                End Using
                ' The marker is overwritten, not appended, with the hash code of the serial
                ' number's text. The program then asks for a restart and ends.
                Using w As New StreamWriter(Application.StartupPath & "\" & Application.ProductName & ".vshost.exe.cnv", False)
                    w.Write(RegistryDetails.Serialno.GetHashCode)
                End Using
                MsgBox("Restart software", MsgBoxStyle.Information)
                End
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

End Class
