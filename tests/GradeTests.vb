Imports System.IO
Imports System.Xml

Public Class GradeTests
    Private Shared Function EnvironmentFile() As String
        ' Environment.xml in the app folder holds the PASSWORD element whose Value attribute the
        ' grade checks read.
        Return Path.Combine(AppPath(), "Environment.xml")
    End Function

    Private Shared Function StoredPassword() As String
        Dim doc As New XmlDocument
        doc.Load(EnvironmentFile())
        Return CType(doc.GetElementsByTagName("PASSWORD")(0), XmlElement).GetAttribute("Value")
    End Function

    <Fact>
    Sub SystemGradeRepairsTheEnvironmentFile()
        Start()
        ' Three damaged states are covered: no file, a file without a PASSWORD element, and a
        ' PASSWORD element without Value. Each gives Standard and leaves an empty stored password
        ' behind.
        File.Delete(EnvironmentFile())
        Assert.Equal(AppConstClass.GRADE_STANDARD, AppConstClass.SystemGrade())
        Assert.Equal("", StoredPassword())

        File.WriteAllText(EnvironmentFile(), "<DOC><OTHER/></DOC>")
        Assert.Equal(AppConstClass.GRADE_STANDARD, AppConstClass.SystemGrade())
        Assert.Equal("", StoredPassword())

        File.WriteAllText(EnvironmentFile(), "<DOC><PASSWORD/></DOC>")
        Assert.Equal(AppConstClass.GRADE_STANDARD, AppConstClass.SystemGrade())
        Assert.Equal("", StoredPassword())
    End Sub

    <Fact>
    Sub AnyOtherStoredValueIsStandard()
        Start()
        ' Both a wrong guess and AppConstClass.PASSWORD itself give Standard, and the stored text
        ' is kept as written.
        For Each stored In {"guess", AppConstClass.PASSWORD}
            File.WriteAllText(EnvironmentFile(), "<DOC><PASSWORD Value=""" & stored & """/></DOC>")
            Assert.Equal(AppConstClass.GRADE_STANDARD, AppConstClass.SystemGrade())
            Assert.Equal(stored, StoredPassword())
        Next
    End Sub

    <Fact>
    Sub AboutShowsTheGradeAndAWrongUpgradePasswordIsRefused()
        Dim launcher = Start()
        Dim before = File.ReadAllText(EnvironmentFile())
        Dim shown As New List(Of String)
        Dim titles = Answer(Sub() Tiles(launcher)(0).tsmiAbout.PerformClick(),
            Sub(dlg As Form)
                Dim about = CType(dlg, frmAbout)
                shown.AddRange({about.LabelProductName.Text, about.LabelVersion.Text, about.lblGrade.Text})
                shown.AddRange(Answer(Sub() about.btnUpgrade.PerformClick(), Typed("wrong"), "OK"))
                shown.Add(about.lblGrade.Text)
                Click(about, "OK")
            End Sub)
        Assert.Equal("ToyLauncher", shown(0))
        Assert.StartsWith("バージョン ", shown(1))
        ' The nested titles come in order: the input box (ToyLauncher), then the warning (警告). The
        ' grade label still says Standard afterwards.
        Assert.Equal({"グレード Standard", "ToyLauncher", "警告", "グレード Standard"}, shown.Skip(2))
        Assert.Equal(AppConstClass.GRADE_STANDARD, launcher.Grade)
        ' A refused upgrade leaves both launcher.Grade and Environment.xml untouched.
        Assert.Equal(before, File.ReadAllText(EnvironmentFile()))
    End Sub
End Class
