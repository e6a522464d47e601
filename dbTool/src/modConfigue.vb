Imports System
Imports System.IO
Imports System.Xml
Imports System.Reflection

Module ModConfigue
    ''' <summary>
    ''' Config file name that both methods below resolve against the folder of the executing
    ''' assembly, so they read and write the copy beside the program, not whatever the working
    ''' directory holds.
    ''' </summary>
    Dim mstrApplicationConfig As String = "dbTool.exe.config"


    ''' <summary>
    ''' Loads the whole config file, sets the value attribute of every appSettings add element whose
    ''' key equals strItem, then saves the file back. No element is created when the key is absent,
    ''' so the file is then rewritten unchanged. Any exception, such as a missing appSettings
    ''' section or an add element without key or value attributes, is shown in a message box and the
    ''' file is not saved.
    ''' </summary>
    Public Sub SaveConfigueValue(ByVal strItem As String, ByVal strValue As String)
        Dim myExecutingAssembly As Assembly

        Dim myFileInfo As FileInfo
        Dim myXMLNode As XmlNode
        Dim myXmlDocument As New System.Xml.XmlDocument
        Try
            ' Get the assembly that represents the executing application:
            myExecutingAssembly = Assembly.GetExecutingAssembly()

            Dim myAssemblyPath As String = myExecutingAssembly.Location

            Dim sLocation As String = System.IO.Path.GetDirectoryName(myAssemblyPath)



            myFileInfo = New FileInfo(sLocation & "\" & mstrApplicationConfig)

            myXmlDocument.Load(myFileInfo.FullName)

            ' Indexing by element name returns the first child with that name; non-element
            ' children such as comments fall out at the Name check below.
            For Each myXMLNode In myXmlDocument("configuration")("appSettings")
                If myXMLNode.Name = "add" Then
                    If myXMLNode.Attributes.GetNamedItem("key").Value = strItem Then
                        myXMLNode.Attributes.GetNamedItem("value").Value = strValue
                    End If
                End If
            Next
            'save the document to update it
            myXmlDocument.Save(myFileInfo.FullName)


        Catch ex As Exception
            MsgBox(ex.Message & " in SaveConfigueValue")
        Finally
            If myFileInfo IsNot Nothing Then
                myFileInfo = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the same file and returns the value of the last matching add element in appSettings,
    ''' because the loop keeps overwriting strValue. It returns Nothing when no key matches, and
    ''' also when loading fails, after showing a message box.
    ''' </summary>
    Public Function GetConfigueValue(ByVal strItem As String) As String
        Dim myExecutingAssembly As Assembly
        Dim myFileInfo As FileInfo
        Dim myXMLNode As XmlNode
        Dim strValue As String
        Dim myXmlDocument As New System.Xml.XmlDocument
        Try
            ' Get the assembly that represents the executing application:
            myExecutingAssembly = Assembly.GetExecutingAssembly()

            Dim myAssemblyPath As String = myExecutingAssembly.Location

            Dim sLocation As String = System.IO.Path.GetDirectoryName(myAssemblyPath)

            myFileInfo = New FileInfo(sLocation & "\" & mstrApplicationConfig)

            myXmlDocument.Load(myFileInfo.FullName)

            For Each myXMLNode In myXmlDocument("configuration")("appSettings")

                If myXMLNode.Name = "add" Then
                    If myXMLNode.Attributes.GetNamedItem("key").Value = strItem Then
                        strValue = myXMLNode.Attributes.GetNamedItem("value").Value
                    End If
                End If

            Next
            GetConfigueValue = strValue

        Catch ex As Exception

            MsgBox(ex.Message & " in GetConfigueValue")
        Finally
            If myFileInfo IsNot Nothing Then
                myFileInfo = Nothing
            End If
        End Try
    End Function

End Module
