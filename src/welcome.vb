''' <summary>
''' Fills the form's labels from the assembly information: the title, which falls back to the
''' assembly name without its extension when empty, and "Version " followed by the four-part version
''' number.
''' </summary>
Public NotInheritable Class welcome

    Private Sub welcome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Set the title of the form.
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' Initialize all of the text displayed on the About Box.
        Version.Text = System.String.Format("Version {0}", My.Application.Info.Version.ToString)
    End Sub

    ''' <summary>
    ''' This handler is empty, so the panel paints normally.
    ''' </summary>
    Private Sub MainLayoutPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MainLayoutPanel.Paint

    End Sub

    Private Sub ApplicationTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplicationTitle.Click

    End Sub

End Class
