' Appends a version 1.0 UTF-8 declaration and then a DOC root element to the given XmlDocument,
' and returns that root for the caller to fill.
Imports System.Xml

Class XmlFunc
    ' 创建一个空XML
    ' xmlDoc: 一个XMLDocument
    ' 返回: 新建的XML根节点
    Public Shared Function NewXml(ByVal xmlDoc As XmlDocument) As XmlElement
        ' 创建XML头
        Dim declaration As XmlDeclaration = xmlDoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        ' A declaration must be the document's first node, so the passed XmlDocument must be empty
        ' or this append throws.
        xmlDoc.AppendChild(declaration)
        ' 创建XML根节点
        Dim rootNode As XmlElement = xmlDoc.CreateElement("DOC")
        xmlDoc.AppendChild(rootNode)
        ' 返回XML根节点
        Return rootNode
    End Function

End Class
