Imports System.IO
Imports System.Data.SqlClient
Imports System.Net.NetworkInformation
''' <summary>
''' Runs the startup licence checks against the server data layer. On a failure most branches show a
''' message and stop the whole process with End instead of returning to the caller.
''' </summary>
Public Class RegistrationOnWeb


    ''' <summary>
    ''' Fetches two tables for the current member code and serial. Table 0 supplies the company name
    ''' and server date, and table 1 supplies the access row with ActNo, IsActive, ID and an
    ''' encrypted toDate.
    ''' </summary>
    Public Sub CheckRegistrationOnWeb()
        Try
            Dim obj As New ElteviaDataLayer
            Dim dsAccessEltevia As DataSet = obj.FetchSoftwareAccess(CompanyDetails.MemberCode, CompanyDetails.SerialNo)
            ' With no access row, the method deletes the local .inf file, shows the registration
            ' dialog and then ends the process whatever the dialog returns.
            If dsAccessEltevia.Tables(0).Rows.Count = 0 Then
                If File.Exists(Application.StartupPath() & "\" & aModuleName & ".inf") Then
                    Kill(Application.StartupPath() & "\" & aModuleName & ".inf")
                End If
                fRegistrationOnWeb.ShowDialog()
                End
            Else
                ' toDate is stored encrypted and is decrypted here. It is then parsed with CDate
                ' for the expiry checks below.
                Dim ExpiryDateDecrypt As String = DecryptText(dsAccessEltevia.Tables(1).Rows(0).Item("toDate"))
                RegistryDetails.ExpiryDate = ExpiryDateDecrypt
                ' Signup time comes from the serverdate column, so the expiry gap is measured
                ' against it and not the local clock.
                RegistryDetails.SignupDate = dsAccessEltevia.Tables(0).Rows(0).Item("serverdate")


                If dsAccessEltevia.Tables(1).Rows.Count > 0 Then

                    CompanyDetails.MemberCodeID = dsAccessEltevia.Tables(1).Rows(0).Item("MemberCodeID")
                    CompanyDetails.CompanyName = (dsAccessEltevia.Tables(0).Rows(0).Item("CompanyName"))
                    CompanyDetails.VendoreAccessID = dsAccessEltevia.Tables(1).Rows(0).Item("ID")

                    If String.IsNullOrEmpty(CompanyDetails.ActNo) And CompanyDetails.ActNo.Equals(dsAccessEltevia.Tables(1).Rows(0).Item("ActNo")) Then
                        MsgBox("Please contact    " + Application.CompanyName + vbCrLf & vbCrLf & " Your Activation is not yet completed", vbExclamation)
                        ' The loop keeps prompting until a key verifies or the input is left
                        ' empty. Both exits end the process, so a successful activation takes
                        ' effect only after a restart.
                        While True
                            Dim ActCode As String = InputBox("Enter Activation Key")


                            If String.IsNullOrEmpty(ActCode) Then
                                End
                                Exit While
                            Else
                                ' The typed key and the stored serial both go through DecryptText
                                ' before comparison, so both are expected in encrypted form.
                                Dim DecryptActCode = DecryptText(ActCode)

                                Dim SerialNoNewDecrypt As String = DecryptText(CompanyDetails.SerialNo)


                                ' The decrypted serial acts as the registered name and the member
                                ' code as the app characters in the OwnerKeyCls key derivation.
                                If CheckActivationEquality(SerialNoNewDecrypt, DecryptActCode, CompanyDetails.MemberCode) = True Then
                                    Dim objIns As New ElteviaDataLayer
                                    Call objIns.UpdateActivationCode(DecryptActCode)
                                    MsgBox("Activated. Re-start Software", vbInformation)
                                    End
                                    Exit While
                                Else
                                    MsgBox("Incorrect Activation Code", vbCritical)
                                End If
                            End If
                        End While

                    Else
                        ' String.Equals is an exact, case-sensitive match against the server's
                        ' ActNo.
                        If CompanyDetails.ActNo.Equals(dsAccessEltevia.Tables(1).Rows(0).Item("ActNo")) Then
                            If dsAccessEltevia.Tables(1).Rows(0).Item("IsActive") = False Then
                                MsgBox("Please contact   " + Application.CompanyName + vbCrLf + " Your access has been terminated", vbExclamation)
                                End
                            Else
                                ' The gap is expiry minus signup in days. A gap of 3 only shows a
                                ' warning and continues. A gap of 0 also lands here, so it never
                                ' reaches the ElseIf. A gap of -1 reaches the ElseIf and ends the
                                ' process.
                                If (CDate(ExpiryDateDecrypt) - CDate(RegistryDetails.SignupDate)).TotalDays <= 5 And (CDate(ExpiryDateDecrypt) - CDate(RegistryDetails.SignupDate)).TotalDays >= 0 Then
                                    MsgBox("Validity Period Expiring on (" & ExpiryDateDecrypt & ")." & vbCrLf & vbCrLf & "  Contact   " + Application.CompanyName + vbCrLf + "It will continue.", vbCritical)
                                ElseIf CDate(RegistryDetails.SignupDate) >= CDate(ExpiryDateDecrypt) Then
                                    MsgBox("Validity Period Expired on (" & ExpiryDateDecrypt & ")." & vbCrLf & vbCrLf & "  Contact   " + Application.CompanyName, vbCritical)
                                    End
                                End If
                                ' A startup path containing "debug" in any case skips the update
                                ' download. A True result from Download ends the process.
                                If Not Application.StartupPath.ToLower.Contains("debug") Then
                                    Dim newdownload As New Download.DownloadNewExe
                                    If newdownload.Download(Application.ProductName) Then
                                        End
                                    End If
                                End If

                            End If

                        Else
                            MsgBox("Invalid Activation Code" + vbCrLf + vbCrLf + "  Contact   " + Application.CompanyName, vbCritical)
                            End
                        End If


                    End If
                Else
                    MsgBox("Please contact " + Application.CompanyName, vbExclamation)
                    End


                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Wraps OwnerKeyCls.IsKeyOK. sSerialNo is upper-cased there as the registered name, and
    ''' OtherCode is appended to it, so the default of "" derives the key from the serial alone.
    ''' </summary>
    Public Function CheckActivationEquality(ByVal sSerialNo As String, ByVal sActCode As String, Optional ByVal OtherCode As String = "") As Boolean
        Try
            Dim sTempAct As String = sActCode
            Dim objOwner As New OwnerKeyCls
            If objOwner.IsKeyOK(sTempAct, sSerialNo, OtherCode) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Loads the access-control row for this software ID and ActNo into the module globals and
    ''' returns the serial, or Nothing when the user leaves without an activation code. The label
    ''' lets each branch query the row again after its dialog closes.
    ''' </summary>
    Public Function ReadAccessControl() As String
        Try
ReadAccessControl:
            Dim obj As New ElteviaDataLayer
            ' Single quotes in ActNo are doubled so that the value stays inside the SQL string
            ' literal.
            Dim dtAccessMag As DataTable = obj.FetchDatatableWeb("Select * From tb_AccessControl where softwareID=" & iSoftwareID & " and ActNo='" & Replace(RegistrationMod.CompanyDetails.ActNo, "'", "''") & "'")
            If dtAccessMag.Rows.Count > 0 Then
                ' In this table an IsActive value of "1" ends the process.
                If dtAccessMag.Rows(0).Item("IsActive") = "1" Then
                    MsgBox("Sorry! The access of this software is terminated.", MsgBoxStyle.Critical)
                    End
                End If
                gSerialno = dtAccessMag.Rows(0).Item("Serialno").ToString
                gActivationNo = dtAccessMag.Rows(0).Item("ActNo").ToString
                sCV = dtAccessMag.Rows(0).Item("CV").ToString
                sprdfrom = dtAccessMag.Rows(0).Item("fromDate").ToString
                sPrdTo = dtAccessMag.Rows(0).Item("toDate").ToString
            Else
                ' A missing row clears the serial, which sends control into the new-serial branch
                ' below.
                gSerialno = Nothing
            End If
            If String.IsNullOrEmpty(gSerialno) Then
                ' A fresh serial is the 32 hex digits of a new GUID, upper-cased with the hyphens
                ' removed, and then encrypted before it is shown.
                gSerialno = Guid.NewGuid.ToString.Replace("-", "").ToUpper
                gSerialno = EncryptText(gSerialno)

                RegistrationFails = True
                fRegistrationOnWeb.txtSerialNo.Text = gSerialno
                fRegistrationOnWeb.ShowDialog()
                ' A non-empty activation code box after the dialog triggers a fresh query.
                ' Otherwise the method asks for the serial to be sent and returns Nothing.
                If Not String.IsNullOrEmpty(fRegistration.txtActivationCode.Text) Then
                    GoTo ReadAccessControl
                Else
                    MsgBox("Plese send this serial no to " + Application.CompanyName + " for License Key.", MsgBoxStyle.Exclamation)
                    gSerialno = Nothing
                    Return gSerialno
                End If
            ElseIf Left(gActivationNo, Len(gSerialno)) = gSerialno Then
                RegistrationFails = True
                fRegistration.txtSerialNo.Text = gSerialno
                fRegistration.ShowDialog()
                If Not String.IsNullOrEmpty(fRegistration.txtActivationCode.Text) Then
                    GoTo ReadAccessControl
                Else
                    MsgBox("Plese send this serial no to " + Application.CompanyName + " for License Key.", MsgBoxStyle.Exclamation)
                    gSerialno = Nothing
                    Return gSerialno
                End If

            ElseIf String.IsNullOrEmpty(gActivationNo) Then
                RegistrationFails = True
                fRegistration.txtSerialNo.Text = gSerialno
                fRegistration.ShowDialog()
                If Not String.IsNullOrEmpty(fRegistration.txtActivationCode.Text) Then
                    GoTo ReadAccessControl
                Else
                    MsgBox("Plese send this serial no to " + Application.CompanyName + " for License Key.", MsgBoxStyle.Exclamation)
                    gSerialno = Nothing
                    Return gSerialno

                End If
            Else
                ' Reaching this branch means the row has both a serial and an activation number
                ' that does not start with it. The registration form is disposed and the serial is
                ' returned.
                fRegistration.Dispose()

            End If

            Return gSerialno

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
