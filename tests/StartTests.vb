Imports System.IO
Imports System.Xml

Public Class StartTests
    <Fact>
    Sub FirstStartCreatesOneGroupWithOneTileAndTheNextStartLoadsIt()
        Dim frm = Start()
        Dim doc As New XmlDocument
        doc.Load(Path.Combine(AppPath(), "Launcher.xml"))
        Dim group = CType(doc.DocumentElement.ChildNodes(0), XmlElement)
        Assert.Equal(1, doc.DocumentElement.ChildNodes.Count)
        Assert.Equal(AppConstClass.NEW_GROUP_NAME, group.GetAttribute("Name"))
        Assert.Equal(1, group.ChildNodes.Count)
        Dim env As New XmlDocument
        env.Load(Path.Combine(AppPath(), "Environment.xml"))
        Assert.Equal("", env.GetElementsByTagName("PASSWORD")(0).Attributes("Value").Value)
        Dim guid = Tiles(frm)(0).thisGUID
        frm.Close()

        frm = Start(False)
        Assert.Equal(guid, Tiles(frm).Single().thisGUID)
        Assert.Equal(AppConstClass.NEW_GROUP_NAME, GroupWindow(frm).tcGroup.SelectedTab.Text)
        frm.Close()
    End Sub
End Class
