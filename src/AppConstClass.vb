' Holds the launcher's shared settings and decides its edition grade from an XML environment file
' in the per-user application folder. SystemGrade locates the file through
' CommonFunctionCass.GetAppPath, loads it or builds a new one, and makes sure a PASSWORD element
' with a Value attribute exists. It saves the file, then compares that attribute with the string
' derived by CorrectPassword. SaveUpgradedEnvironment writes the derived string into the same
' attribute, so later SystemGrade calls return GRADE_PROFESSIONAL. It expects the file and element
' that SystemGrade creates to be present.
Imports System.Xml

Public Class AppConstClass
    Public Shared APP_NAME As String = "ToyLauncher"    '' アプリケーション名
    ''' <summary>
    ''' Starts with a backslash because GetAppPath returns the folder without a trailing separator.
    ''' </summary>
    Public Shared ENVIRONMENT_FILE As String = "\Environment.xml"
    '' Grade definition
    Public Shared GRADE_STANDARD As Integer = 0
    Public Shared GRADE_PROFESSIONAL As Integer = 1
    Public Shared IconWidth As Integer = 57
    Public Shared IconHeight As Integer = 57
    Public Shared NEW_GROUP_NAME As String = "新しいグループ"
    Public Shared PASSWORD_TAG As String = "PASSWORD"
    ''' <summary>
    ''' The stored Value is compared with the string CorrectPassword derives from this value, not
    ''' with this value directly.
    ''' </summary>
    Public Shared PASSWORD As String = "GoodsCubeGoodPrice"
    Public Shared STANDARD_GROUP_LIMIT As Integer = 4

    ''' <summary>
    ''' Any grade other than the two defined values falls back to "Standard", for example 5 gives
    ''' "Standard".
    ''' </summary>
    Public Shared Function ToGradeName(ByVal nGrade As Integer) As String
        Dim strGrade As String = "Standard"

        Select Case nGrade
            Case GRADE_STANDARD
                strGrade = "Standard"

            Case GRADE_PROFESSIONAL
                strGrade = "Professional"

        End Select
        Return strGrade
    End Function

    ''' <summary>
    ''' Puts the odd-indexed characters first, then the even-indexed ones, for example "ABCDE" gives
    ''' "BD" then "ACE", so "BDACE". An empty input gives an empty result.
    ''' </summary>
    Public Shared Function CorrectPassword() As String
        Dim strPassword As String
        Dim strOutput As String

        strPassword = AppConstClass.PASSWORD
        strOutput = ""

        For nOrder As Integer = 0 To strPassword.Length - 1
            If nOrder Mod 2 = 1 Then
                strOutput = strOutput + strPassword.Substring(nOrder, 1)
            End If
        Next

        For nOrder As Integer = 0 To strPassword.Length - 1
            If nOrder Mod 2 = 0 Then
                strOutput = strOutput + strPassword.Substring(nOrder, 1)
            End If
        Next
        Return strOutput
    End Function

    Public Shared Function SystemGrade() As Integer
        Dim xmlEnvironment As New XmlDocument
        Dim strAppPath As String
        Dim strEnvironmentFile As String
        Dim strPassword As String
        Dim strCorrectPassword As String
        Dim elmRoot As XmlElement
        Dim nodeList As XmlNodeList
        Dim newElement As XmlElement
        Dim newAttribute As XmlAttribute

        ' Stops the loader from fetching external DTDs or entities referenced by the file.
        xmlEnvironment.XmlResolver = Nothing

        '' Get ApplicationPath and Environment-File-Path
        strAppPath = CommonFunctionCass.GetAppPath(AppConstClass.APP_NAME)
        strEnvironmentFile = strAppPath + AppConstClass.ENVIRONMENT_FILE

        '' Set the password that is shown in environment file
        strPassword = ""

        ' Placeholder only: both branches below replace it with the real root.
        elmRoot = xmlEnvironment.CreateElement("DOC")
        If IO.File.Exists(strEnvironmentFile) = True Then
            '' Load Environment
            xmlEnvironment.Load(strEnvironmentFile)
            elmRoot = xmlEnvironment.DocumentElement
        Else
            '' Create Base Top
            Dim xmlDecl As XmlDeclaration = xmlEnvironment.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
            xmlEnvironment.AppendChild(xmlDecl)

            elmRoot = xmlEnvironment.CreateElement("DOC")
            xmlEnvironment.AppendChild(elmRoot)

            ' A new file starts with an empty password, so a first run is graded Standard.
            newElement = xmlEnvironment.CreateElement(AppConstClass.PASSWORD_TAG)
            newAttribute = xmlEnvironment.CreateAttribute("Value")
            newAttribute.Value = ""
            newElement.Attributes.Append(newAttribute)
            elmRoot.AppendChild(newElement)
        End If

        '' Get Password Item from Environment
        nodeList = xmlEnvironment.GetElementsByTagName(AppConstClass.PASSWORD_TAG)
        ' A file that exists but lacks the element gets one appended under its existing root.
        If nodeList.Count = 0 Then
            newElement = xmlEnvironment.CreateElement(AppConstClass.PASSWORD_TAG)
            newAttribute = xmlEnvironment.CreateAttribute("Value")
            newAttribute.Value = ""
            newElement.Attributes.Append(newAttribute)
            elmRoot.AppendChild(newElement)
        End If

        ' Only the first PASSWORD element in document order is read, even if the file holds
        ' several.
        newElement = CType(xmlEnvironment.GetElementsByTagName(AppConstClass.PASSWORD_TAG)(0), XmlElement)

        If newElement.HasAttribute("Value") = True Then
            strPassword = newElement.Attributes("Value").Value
        Else
            newAttribute = xmlEnvironment.CreateAttribute("Value")
            newAttribute.Value = ""
            newElement.Attributes.Append(newAttribute)
            strPassword = ""
        End If

        newAttribute = newElement.Attributes("Value")

        strCorrectPassword = AppConstClass.CorrectPassword()
        ' Saved on every call, before the comparison, so any element or attribute added above is
        ' written to disk.
        xmlEnvironment.Save(strEnvironmentFile)

        ' A missing or empty Value never matches the non-empty derived string, so it yields
        ' Standard.
        If strPassword = strCorrectPassword Then
            '' Grade : Professional
            Return GRADE_PROFESSIONAL
        End If

        '' Grade : Standard
        Return GRADE_STANDARD
    End Function

    ''' <summary>
    ''' Loads without checking that the file exists and indexes element 0 directly. SystemGrade
    ''' should run first so that the file, the element and its Value attribute all exist.
    ''' </summary>
    Public Shared Sub SaveUpgradedEnvironment()
        Dim xmlEnvironment As New XmlDocument
        Dim strAppPath As String
        Dim strEnvironmentFile As String
        Dim nodeList As XmlNodeList
        Dim newElement As XmlElement

        xmlEnvironment.XmlResolver = Nothing

        '' Get ApplicationPath and Environment-File-Path
        strAppPath = CommonFunctionCass.GetAppPath(AppConstClass.APP_NAME)
        strEnvironmentFile = strAppPath + AppConstClass.ENVIRONMENT_FILE

        xmlEnvironment.Load(strEnvironmentFile)

        '' Set the password that is shown in environment file
        nodeList = xmlEnvironment.GetElementsByTagName(AppConstClass.PASSWORD_TAG)
        newElement = CType(xmlEnvironment.GetElementsByTagName(AppConstClass.PASSWORD_TAG)(0), XmlElement)
        newElement.Attributes("Value").Value = AppConstClass.CorrectPassword()
        xmlEnvironment.Save(strEnvironmentFile)

    End Sub


End Class
