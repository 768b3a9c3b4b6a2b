Public Class Enter_reg_code

    ''' <summary>
    ''' A registered copy shows its serial number and can be unregistered; any other can be
    ''' registered.
    ''' </summary>
    Private Sub Enter_reg_code_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sn As String = Nothing
        Dim registered As Boolean = is_registered(sn)
        If registered Then
            LInfo.Text = "Registered: " & sn
        Else
            LInfo.Text = "This copy is not registered."
        End If
        BRegister.Enabled = Not registered
        BUnregister.Enabled = registered
    End Sub

    Private Sub BRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BRegister.Click
        send(True)
    End Sub

    Private Sub BUnregister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BUnregister.Click
        send(False)
    End Sub

    Private Sub BClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sends the serial of the five boxes to the registration server, by POST or GET as
    ''' My.Settings.reg_method says, to register (reg True) or unregister it. A serial that fails
    ''' validate_serial is not sent.
    ''' </summary>
    Private Sub send(ByVal reg As Boolean)
        Dim serial() As String = {TSerial1.Text, TSerial2.Text, TSerial3.Text, TSerial4.Text, TSerial5.Text}
        Dim accepted As Boolean
        If Not validate_serial(serial) Then
            LInfo.Text = "The serial number is not valid."
            Return
        End If
        Try
            If My.Settings.reg_method = "GET" Then
                accepted = If(reg, register_get(serial), unregister_get(serial))
            Else
                accepted = If(reg, register(serial), unregister(serial))
            End If
            If Not accepted Then
                LInfo.Text = "The registration server refused the serial number."
                Return
            End If
            If reg Then
                create_registration_file(serial)
                LInfo.Text = "Registered: " & String.Join("-", serial)
            Else
                LInfo.Text = "This copy is not registered."
            End If
            BRegister.Enabled = Not reg
            BUnregister.Enabled = reg
        Catch ex As Exception
            LInfo.Text = "The registration server could not be reached: " & ex.Message
        End Try
    End Sub
End Class
