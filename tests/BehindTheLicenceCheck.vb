''' <summary>
''' What follows a valid licence, reached by setting LicenseValid, never by a licence that passes.
''' </summary>
Public Class BehindTheLicenceCheck

    ''' <summary>
    ''' Reflection reaches the private shared members of MdlProductLicense by name; Invoke then
    ''' takes Nothing as its target because these members are static.
    ''' </summary>
    Private Shared Function Hidden(name As String) As MethodInfo
        Return GetType(MdlProductLicense).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Static)
    End Function

    <Fact>
    Public Sub CheckLicenseWritesTheValidLicenceInItsOrderAndFlagsOnlyTheDemo()
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        MdlProductLicense.OutPath = folder
        ' Only the exact spelling "Demo license" sets the second line to True, so "demo license"
        ' shows that the comparison heeds case.
        For Each order In {"Demo license", "demo license"}
            MdlProductLicense.LicenseValid = New License.LicenseInfos With {.Valid = True, .DongleID = "4711", .OrderNumber = order, .Version = "5",
                .Type = "Full", .Volume = "Single", .ExpiryDate = "2027-12-31", .CustomerName = "Contoso", .Plant = "Plant 1"}
            Hidden("CheckLicense").Invoke(Nothing, Nothing)
            ' The file holds ten lines: Valid, the demo flag, then the licence fields in the order
            ' of LicenseInfos.
            Assert.Equal({"True", If(order = "Demo license", "True", "False"), "4711", order, "5", "Full", "Single", "2027-12-31", "Contoso", "Plant 1"},
                         File.ReadAllLines(Path.Combine(folder, "AusgangParameter.liz")))
        Next
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub GetLangListGivesGermanForItsCodesAndEnglishElse()
        ' "de", "de-DE" and "German" each give the German texts and "fr" the English ones; every
        ' list has 55 entries, and entry 7 is the not-a-licence message.
        For Each language In {"de", "de-DE", "German", "fr"}
            Dim texts As List(Of String) = Hidden("GetLangList").Invoke(Nothing, {language, New List(Of String)})
            Assert.Equal(55, texts.Count)
            Assert.Equal(If(language = "fr", "It is not a valid license file", "Es ist keine gültige Lizenzdatei"), texts(7))
        Next
    End Sub

End Class
