' Loads the parameter name prefixes used to find a diameter parameter on a family instance, and
' searches an instance with them. The constructor fills the shared ListPrefixParameterName from
' DiameterPrefix.xml, found under the user's application data folder for the given add-in version.
' If the folder or the file is missing, it falls back to a built-in list. FindDiameterParameter
' reads that shared list, so an instance must have been constructed first.
Imports Autodesk.Revit.DB

Public Class CsParameterLookup

    Public Shared ListPrefixParameterName As List(Of String)
    Public Sub New(ByVal AddinVersion As String)
        Dim SSMFolderData As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Gravity", AddinVersion, "Datas")

        Dim XmlParameterFile As String
        Dim ListePrefixNode As Xml.XmlNodeList

        If Not IO.Directory.Exists(SSMFolderData) Then
            ListPrefixParameterName = New List(Of String) From {"d", "GEB_connection_diameter", "Diameter"}
            Exit Sub
        End If

        Dim PrefixFile As String = "DiameterPrefix.xml"
        XmlParameterFile = IO.Path.Combine(SSMFolderData, PrefixFile)

        If IO.File.Exists(XmlParameterFile) Then
            Dim TableParameterDoc As New Xml.XmlDocument
            TableParameterDoc.Load(XmlParameterFile)

            ' When the file holds no /Table/Prefix nodes, the shared list is left as it was,
            ' possibly Nothing.
            ListePrefixNode = TableParameterDoc.DocumentElement.SelectNodes("/Table/Prefix")
            If ListePrefixNode.Count > 0 Then
                ListPrefixParameterName = New List(Of String)
                For Each Node As Xml.XmlNode In ListePrefixNode
                    ListPrefixParameterName.Add(Node.InnerText)
                Next
            End If
        Else
            ListPrefixParameterName = New List(Of String) From {"d", "GEB_connection_diameter", "Diameter"}
        End If
    End Sub
    Public Shared Function FindDiameterParameter(ByVal Fis As FamilyInstance, ByVal ParameterIndex As Integer) As Autodesk.Revit.DB.Parameter
        Dim Para_Diameter As Autodesk.Revit.DB.Parameter = Nothing
        For Each Prefix As String In ListPrefixParameterName
            ' A positive index is appended to the prefix, so prefix d with index 2 looks up d2.
            ' Zero or less uses the bare prefix.
            If ParameterIndex > 0 Then
                Para_Diameter = Fis.LookupParameter(Prefix & ParameterIndex.ToString)
            Else
                Para_Diameter = Fis.LookupParameter(Prefix)
            End If

            ' The first prefix that names an existing parameter ends the search. If that parameter
            ' is read-only, Nothing is returned without trying later prefixes.
            If Not Para_Diameter Is Nothing Then
                If Para_Diameter.IsReadOnly = False Then
                    Exit For
                Else
                    Para_Diameter = Nothing
                    Exit For
                End If
            End If
        Next
        Return Para_Diameter
    End Function
End Class
