''' <summary>
''' Edits a set of shared settings: port number, text encoding code, output folder, file-name type,
''' file name and extension. On Load, the form copies those shared variables into its controls. Save
''' copies the controls back in the same mapping, calls Put_Sys and closes. Cancel closes without
''' writing anything, so edits made since Load are discarded.
''' </summary>
Public Class frmOption

    Private Sub cmdCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles cmdCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Get_Forder starts at Get_AppPath2, and its result replaces the folder box only when
    ''' non-empty, so an empty result keeps the current folder.
    ''' </summary>
    Private Sub cmdSansyo_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles cmdSansyo.Click

        Dim strForder As String

        strForder = Get_Forder("データを保存するフォルダーの指定", Get_AppPath2())

        If strForder.Length > 0 Then txtForderName.Text = strForder

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles cmdSave.Click

        Dim intResult As Integer = 0
        Dim bln As Boolean

        ' An empty port box keeps the previous port. Text that is not a whole number in Integer
        ' range stores 0, which the load step shows as a blank box.
        If txtPortNumber.Text.Length > 0 Then
            bln = IsNumeric(txtPortNumber.Text)
            If bln = True Then
                Integer.TryParse(txtPortNumber.Text, intPortNumber)
            Else
                intPortNumber = 0
            End If
        End If

        ' Combo text matching none of the three entries leaves intEncode unchanged; each numeric
        ' prefix equals the code the load step maps back to that text.
        If cmbEncode.Text = "1-EUC" Then
            intEncode = 1
        ElseIf cmbEncode.Text = "2-ShiftJIS" Then
            intEncode = 2
        ElseIf cmbEncode.Text = "3-UTF-8" Then
            intEncode = 3
        End If

        strOutForder = txtForderName.Text

        ' With neither option checked, strFileType keeps its previous value.
        If optName1.Checked = True Then
            strFileType = "1"
        ElseIf optName2.Checked = True Then
            strFileType = "2"
        End If

        strFileName = txtFileName.Text
        strExtention = txtExtention.Text

        ' Put_Sys runs only after every shared value is assigned; its result is not examined
        ' before closing.
        intResult = Put_Sys()


        Close()

    End Sub

    Private Sub frmOption_Load(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                               Handles MyBase.Load

        Dim strTmp As String = ""

        Icon = frmMain.Icon

        If intPortNumber <> 0 Then txtPortNumber.Text = intPortNumber.ToString

        If intEncode = 1 Then
            strTmp = "1-EUC"
        ElseIf intEncode = 2 Then
            strTmp = "2-ShiftJIS"
        ElseIf intEncode = 3 Then
            strTmp = "3-UTF-8"
        End If

        ' An intEncode outside 1 to 3 leaves strTmp empty, so the combo shows no entry.
        cmbEncode.Text = strTmp

        If strFileType = "1" Then
            optName1.Checked = True
        ElseIf strFileType = "2" Then
            optName2.Checked = True
        End If

        txtFileName.Text = strFileName
        txtExtention.Text = strExtention

        txtForderName.Text = strOutForder

    End Sub

End Class
