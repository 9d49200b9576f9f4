' Stand-in for the maker's licence library Engine.dll (class License), which can't be had. Its
' licence files are in the maker's encrypted format, so this reader accepts no file: every
' licence is refused (Valid = False). The licence request, which is no licence check, is written
' for real from what the caller hands over.
Public Class License

    ''' <summary>
    ''' What the library reads from a licence file.
    ''' </summary>
    Public Structure LicenseInfos
        Public Valid As Boolean
        Public DongleID As String
        Public OrderNumber As String
        Public Version As String
        Public Type As String
        Public Volume As String
        Public ExpiryDate As String
        Public CustomerName As String
        Public Plant As String
    End Structure

    ''' <summary>
    ''' Everything the caller hands to the library: the application's settings and the texts of
    ''' the messages and dialogs in the user's language.
    ''' </summary>
    Public Class MSGBoxComments_ApplicationInformations
        Public ApplicationMajorVersion As Integer
        Public LicenseOrLicenseRequestFile As String
        Public SoftwareCodeKey As Integer
        Public CommentTitle As String
        Public FolderAlleUserSettings As String
        Public CodeKeyForReadLicenseOrLicenseRequest As Integer
        Public ApplicationPath As String
        Public CommentApplicationMajorVersionIsHigherThanInLicense As String
        Public CommentExpiryDateExceeded As String
        Public CommentExpiryDateWillBeExceeded1 As String
        Public CommentExpiryDateWillBeExceeded2 As String
        Public CommentFalsePortlockID As String
        Public CommentFalseSoftwareCodeKey As String
        Public CommentItIsNotALicenseFile As String
        Public MSGBOXInfoPCDMISHasToBeStarted As String
        Public LanguageStrings As New Texts
        Public MainForm As Form
        Public PictureLogo As Image
        Public PictureAdditional As Image
        Public Window As New WindowPosition
        Public LayoutOptionLight As Boolean
    End Class

    ''' <summary>
    ''' The texts of the library's dialogs.
    ''' </summary>
    Public Class Texts
        Public Lizenz1, Lizenz2, Lizenz3 As String
        Public LicenseRequest1, LicenseRequest2, LicenseRequest3, LicenseRequest4, LicenseRequest5, LicenseRequest6,
            LicenseRequest7, LicenseRequest8, LicenseRequest9, LicenseRequest10, LicenseRequest11, LicenseRequest12,
            LicenseRequest13, LicenseRequest14, LicenseRequest15, LicenseRequest16, LicenseRequest17 As String
        Public AdditionalOptions As List(Of String)
        Public InfoUeber0, InfoUeber1, InfoUeber2, InfoUeber3, InfoUeber4, InfoUeber5, InfoUeber6, InfoUeber7,
            InfoUeber8, InfoUeber9, InfoUeber10, InfoUeber11, InfoUeber12, InfoUeber13, InfoUeber14, InfoUeber15,
            InfoUeber16, InfoUeber17, InfoUeber18, InfoUeber19, InfoUeber20, InfoUeber21, InfoUeber22, InfoUeber23,
            InfoUeber24, InfoUeber25 As String
        Public InfoUeberIsBETAVersion As String
        Public InfoUeberUsedCPU As String
    End Class

    ''' <summary>
    ''' Where the library's windows are placed on the screen.
    ''' </summary>
    Public Class WindowPosition
        Public Top As Integer
        Public Left As Integer
    End Class

    ''' <summary>
    ''' Reads the licence file. No file is in a format this stand-in can read, so it tells the user
    ''' and refuses the licence.
    ''' </summary>
    Public Function ReadLicenseOrLicenseRequestFile(info As MSGBoxComments_ApplicationInformations) As LicenseInfos
        MessageBox.Show(New Form With {.TopMost = True}, info.CommentItIsNotALicenseFile, info.CommentTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return New LicenseInfos With {.Valid = False}
    End Function

    ''' <summary>
    ''' Shows the information of a valid licence. The licence is read as above, so nothing is shown.
    ''' </summary>
    Public Function ShowLicenseInformations(info As MSGBoxComments_ApplicationInformations) As LicenseInfos
        Return ReadLicenseOrLicenseRequestFile(info)
    End Function

    ''' <summary>
    ''' Shows the licence request dialog and writes what the user typed into the request file in the
    ''' settings folder, one name=value line each. Returns False when the user leaves with Exit.
    ''' </summary>
    Public Function WriteLicenseRequestFile(info As MSGBoxComments_ApplicationInformations) As Boolean
        Dim t As Texts = info.LanguageStrings
        Dim table As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Padding = New Padding(8)}
        Dim entries As New List(Of KeyValuePair(Of String, Control))
        Dim AddWide = Sub(wide As Control)
                          table.Controls.Add(wide)
                          table.SetColumnSpan(wide, 2)
                      End Sub
        Dim AddEntry = Sub(name As String, label As String, field As Control)
                           table.Controls.Add(New Label With {.Text = label, .AutoSize = True, .Anchor = AnchorStyles.Left})
                           table.Controls.Add(field)
                           entries.Add(New KeyValuePair(Of String, Control)(name, field))
                       End Sub
        Dim company As New TextBox With {.Width = 300}
        Dim create As New Button With {.Text = t.LicenseRequest10, .DialogResult = DialogResult.OK}
        Dim leave As New Button With {.Text = t.LicenseRequest11, .DialogResult = DialogResult.Cancel}

        AddWide(New Label With {.Text = t.LicenseRequest2, .AutoSize = True})
        AddEntry("CompanyName", t.LicenseRequest3, company)
        AddEntry("Street", t.LicenseRequest16, New TextBox With {.Width = 300})
        AddEntry("ZipCode", t.LicenseRequest17, New TextBox With {.Width = 300})
        AddEntry("City", t.LicenseRequest4, New TextBox With {.Width = 300})
        AddEntry("LicenseType", t.LicenseRequest5, Row(New RadioButton With {.Text = t.LicenseRequest6, .Checked = True}, New RadioButton With {.Text = t.LicenseRequest7}, New RadioButton With {.Text = t.LicenseRequest15}))
        AddEntry("OrderNumber", t.LicenseRequest8, New TextBox With {.Width = 300})
        AddEntry("AdditionalParameters", t.LicenseRequest12, Row(New RadioButton With {.Text = t.LicenseRequest13, .Checked = True}, New RadioButton With {.Text = t.LicenseRequest14}))
        AddWide(New Label With {.Text = t.LicenseRequest9, .AutoSize = True})
        AddWide(Row(create, leave))

        Using dialog As New Form With {.Text = t.LicenseRequest1, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink,
                                       .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterScreen,
                                       .AcceptButton = create, .CancelButton = leave, .TopMost = True}
            dialog.Controls.Add(table)
            dialog.ActiveControl = company
            If dialog.ShowDialog() <> DialogResult.OK Then Return False

            ' A text box gives its text, a row of choices the text of the one that is checked.
            Dim lines = entries.Select(Function(e) e.Key & "=" & If(e.Value.Controls.OfType(Of RadioButton).FirstOrDefault(Function(r) r.Checked), e.Value).Text).ToList
            lines.Add("CommentTitle=" & info.CommentTitle)
            lines.Add("ApplicationMajorVersion=" & info.ApplicationMajorVersion)
            lines.Add("SoftwareCodeKey=" & info.SoftwareCodeKey)
            lines.Add("CreationDate=" & Date.Now.ToString("yyyy-MM-dd"))
            System.IO.File.WriteAllLines(info.FolderAlleUserSettings & info.LicenseOrLicenseRequestFile, lines)
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Puts controls side by side; radio buttons in one row are one group of choices.
    ''' </summary>
    Private Shared Function Row(ParamArray items() As Control) As FlowLayoutPanel
        Dim panel As New FlowLayoutPanel With {.AutoSize = True}
        For Each item In items
            item.AutoSize = True
        Next
        panel.Controls.AddRange(items)
        Return panel
    End Function

    ''' <summary>
    ''' Shows the general information about the application.
    ''' </summary>
    Public Function ShowApplicationInfos(info As MSGBoxComments_ApplicationInformations) As Boolean
        With info.LanguageStrings
            MessageBox.Show(String.Join(Environment.NewLine, .InfoUeber18, .InfoUeber19, .InfoUeber20, .InfoUeber21, .InfoUeber22, .InfoUeber23), .InfoUeber0)
        End With
        Return True
    End Function

End Class
