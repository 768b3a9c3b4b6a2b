''' <summary>
''' Provides an options dialog that shows the application's saved counting preferences and saves the
''' user's changes. Each on/off preference is stored in My.Settings as a string, "1" for on and "0"
''' for off. Settings_Load turns these flags into checkbox states and picks the saved registration
''' method in ComboBox1. BOk_Click writes the controls back as "1"/"0", saves, and closes the
''' dialog. load_configurations reads the same stored flags without the form, copying the file-type
''' flags into a spider and returning the other three through ByRef integers.
''' </summary>
Public Class Settings
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Settings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Val reads the stored string as a number, and only a result of exactly 1 checks the
            ' box. For example, "1" checks it, while "0" or "yes" (which Val reads as 0) leave it
            ' unchecked. The same rule applies to every flag below.
            Dim hide0words As Integer = Val(My.Settings.Hide_0_words)
            If hide0words = 1 Then
                C0words.Checked = True
            Else
                C0words.Checked = False
            End If

            Dim not_count_num As Integer
            Dim showerrors As Integer = Val(My.Settings.Show_errors)
            If showerrors = 1 Then
                CPageErrors.Checked = True
            Else
                CPageErrors.Checked = False
            End If

            Dim count_pdf As Integer = Val(My.Settings.Count_pdf)
            If count_pdf = 1 Then
                Cpdf.Checked = True
            Else
                Cpdf.Checked = False
            End If

            Dim count_txt As Integer = Val(My.Settings.Count_txt)
            If count_txt = 1 Then
                Ctxt.Checked = True
            Else
                Ctxt.Checked = False
            End If

            Dim count_rtf As Integer = Val(My.Settings.Count_rtf)
            If count_rtf = 1 Then
                Crtf.Checked = True
            Else
                Crtf.Checked = False
            End If
            not_count_num = Val(My.Settings.Not_count_numeric)
            If not_count_num = 1 Then
                CNumStr.Checked = True
            Else
                CNumStr.Checked = False
            End If
            ' FindStringExact returns -1 when the saved text matches no item, and setting
            ' SelectedIndex to -1 leaves the combo box with nothing selected.
            ComboBox1.SelectedIndex = ComboBox1.FindStringExact(My.Settings.reg_method)
        Catch ex As Exception
            MsgBox("Error saving configuration file")
            utils.writelog(ex.Message + vbCrLf + ex.StackTrace)
        End Try
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox4_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub BOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BOk.Click
        Try
            ' The "1"/"0" strings written here are the exact values that Settings_Load and
            ' load_configurations test with Val(...) = 1.
            If C0words.Checked Then
                My.Settings.Hide_0_words = "1"
            Else
                My.Settings.Hide_0_words = "0"
            End If

            If CPageErrors.Checked Then
                My.Settings.Show_errors = "1"
            Else
                My.Settings.Show_errors = "0"
            End If

            If Cpdf.Checked Then
                My.Settings.Count_pdf = "1"
            Else
                My.Settings.Count_pdf = "0"
            End If

            If Ctxt.Checked Then
                My.Settings.Count_txt = "1"
            Else
                My.Settings.Count_txt = "0"
            End If

            If Crtf.Checked Then
                My.Settings.Count_rtf = "1"
            Else
                My.Settings.Count_rtf = "0"
            End If

            If CNumStr.Checked Then
                My.Settings.Not_count_numeric = "1"
            Else
                My.Settings.Not_count_numeric = "0"
            End If

            ' The displayed text is saved, so Settings_Load can find it again only if it exactly
            ' matches one of the combo box items.
            My.Settings.reg_method = ComboBox1.Text
            ' Save persists the values to the user settings file, so they are still there after
            ' the application restarts.
            My.Settings.Save()
        Catch ex As Exception
            MsgBox("Error saving configuration file")
            utils.writelog(ex.Message + vbCrLf + ex.StackTrace)
        Finally
            ' The dialog closes whether or not saving succeeded.
            Close()
        End Try


    End Sub

    ''' <summary>
    ''' Reads the stored flags directly, so it works without showing the form. The spider gets
    ''' Booleans, but the three ByRef outputs get the raw Val result: a stored "2" returns 2, not 1.
    ''' The reg_method setting is not read here.
    ''' </summary>
    Public Sub load_configurations(ByRef spider As spider, ByRef hide0 As Integer, ByRef showerr As Integer, ByRef not_count_num As Integer)
        If Val(My.Settings.Count_pdf) = 1 Then
            spider.set_pdf = True
        Else
            spider.set_pdf = False
        End If

        If Val(My.Settings.Count_txt) = 1 Then
            spider.set_txt = True
        Else
            spider.set_txt = False
        End If

        If Val(My.Settings.Count_rtf) = 1 Then
            spider.set_rtf = True
        Else
            spider.set_rtf = False
        End If
        hide0 = Val(My.Settings.Hide_0_words)
        showerr = Val(My.Settings.Show_errors)

        not_count_num = Val(My.Settings.Not_count_numeric)

    End Sub

    ''' <summary>
    ''' Closes without writing anything, so any checkbox or combo box changes are discarded.
    ''' </summary>
    Private Sub BCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BCancel.Click
        Me.Close()
    End Sub
End Class
