' Reads the IFC export layer table into an observable collection of DataIfcItem while the object
' is being constructed. The constructor builds the path from the version string and sets FileExist
' only when that file is present. Each non-blank, non-comment line must split on tabs into exactly
' six fields, which fill one item in column order. Results are reported through flags and
' MessageBuff, not thrown: Success turns false on the first malformed line or read error, and rows
' read before that remain in DataIfc.
Imports System.Collections.ObjectModel
Imports System.Text.RegularExpressions

Namespace Gravity.WPF.IfcTools
Public Class FamilyIfcExportAssigner
    ''' <summary>
    ''' This buffer collects error text across the whole load and is never cleared.
    ''' </summary>
    Private m_MessageBuff As New Text.StringBuilder
    Private m_FileExist As Boolean
    ''' <summary>
    ''' This is set only when the outer Try catches. The reader handles its own exceptions, so read
    ''' errors leave it false and show up instead as Success being false.
    ''' </summary>
    Private m_AsError As Boolean
    Private m_Success As Boolean
    Private m_AddinVersion As String
    Private m_FullFileName As String

    Private m_DataIfc As New ObservableCollection(Of DataIfcItem)

    ''' <summary>
    ''' File reading happens here, synchronously. The Boolean result is discarded, so callers
    ''' inspect FileExist and Success.
    ''' </summary>
    Public Sub New(AddinVersion As String)
        LoadExportlayersIfcFromFile(AddinVersion)
    End Sub

    Public ReadOnly Property FileExist As Boolean
        Get
            Return m_FileExist
        End Get
    End Property
    Public Property AddinVersion As String
        Get
            Return m_AddinVersion
        End Get
        Set(value As String)
            m_AddinVersion = value
        End Set
    End Property

    Public ReadOnly Property AsError As Boolean
        Get
            Return m_AsError
        End Get
    End Property
    Public ReadOnly Property Success As Boolean
        Get
            Return m_Success
        End Get
    End Property
    Public ReadOnly Property MessageBuff As System.Text.StringBuilder
        Get
            Return m_MessageBuff
        End Get
    End Property

    ''' <summary>
    ''' The ViewModel keeps the instance it took at construction, so replacing this collection later
    ''' is not seen there.
    ''' </summary>
    Public Property DataIfc As ObservableCollection(Of DataIfcItem)
        Get
            Return m_DataIfc
        End Get
        Set(value As ObservableCollection(Of DataIfcItem))
            m_DataIfc = value
        End Set
    End Property

    Public Property FullFileName As String
        Get
            Return m_FullFileName
        End Get
        Set(value As String)
            m_FullFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Charge les paramètres IFC de famille depuis le fichier 
    ''' </summary>
    Private Function LoadExportlayersIfcFromFile(AddinVersion As String) As Boolean
        'CommonApplicationData : C:\ProgramData
        Dim ProgramData = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        'Exemple : C:\ProgramData\Autodesk\RVT 2020\exportlayers-ifc-IAI.txt
        FullFileName = System.IO.Path.Combine(ProgramData, "Autodesk\RVT " & AddinVersion, "exportlayers-ifc-IAI.txt")
        ' When the file is missing, FileExist and Success stay false and no message is recorded.
        If Not System.IO.File.Exists(FullFileName) Then Return False
        Try
            m_FileExist = True
            m_Success = ReadExportlayersIfcFromFile(FullFileName)
        Catch ex As Exception
            m_MessageBuff.AppendLine(ex.Message)
            m_AsError = True
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Lis le fichier des paramètres IFC de famille
    ''' </summary>
    ''' <param name="FullFileName">Nom complet de fichier</param>
    Private Function ReadExportlayersIfcFromFile(FullFileName As String) As Boolean
        ' The separator is a string array so that it matches the Split overload that takes
        ' StringSplitOptions.
        Dim SepChr() As String = {vbTab}
        Try
            Using fs As New System.IO.FileStream(FullFileName, IO.FileMode.Open, IO.FileAccess.Read)
                Using sr As New System.IO.StreamReader(fs)
                    Dim Line As String = String.Empty
                    Dim LineNumber As Integer = 0
                    ' The helper assigns and yields the line in one expression. The loop ends when
                    ' ReadLine returns Nothing at end of file.
                    Do While InlineAssignHelper(Line, sr.ReadLine()) IsNot Nothing
                        LineNumber += 1
                        Dim m As Match = Regex.Match(Line, "^\s*$")
                        If m.Success Then Continue Do 'Ligne vide
                        ' Anchored, so only a line whose first non-blank character is an apostrophe,
                        ' # or * is skipped as a comment.
                        m = Regex.Match(Line, "^\s*['#''*'].*")
                        If m.Success Then Continue Do 'Commentaire
                        ' None keeps empty fields. For example,
                        ' "Walls<tab>Common<tab>A-WALL<tab>2<tab><tab>" yields six entries, the
                        ' last two empty, because trailing tabs still count.
                        Dim arStr() As String = Line.Split(SepChr, StringSplitOptions.None)
                        Dim Lst As New List(Of String)
                        For Each s In arStr
                            Lst.Add(s)
                        Next
                        ' Exactly six columns are required, so a line with five or seven columns
                        ' is rejected alike.
                        If Lst.Count <> 6 Then
                            ' The first Append ends without a line break, so the file name and the
                            ' bad line come out as one message line.
                            m_MessageBuff.Append("Charge les paramètres IFC de famille depuis le fichier : " & FullFileName)
                            m_MessageBuff.Append("Ligne [" & Line.ToString & "] n'est pas un format valide !." & vbCrLf)
                            ' Reading stops at the first bad line; items already added stay in
                            ' DataIfc.
                            Return False
                        End If
                        Dim DataIfcItem = New DataIfcItem
                        DataIfcItem.CategoryName = Lst(0)
                        DataIfcItem.SubCategoryName = Lst(1)
                        DataIfcItem.LayerName = Lst(2)
                        DataIfcItem.ColorNumber = Lst(3)
                        DataIfcItem.CutLayerName = Lst(4)
                        DataIfcItem.CutLayerNumber = Lst(5)
                        m_DataIfc.Add(DataIfcItem)
                    Loop
                End Using
            End Using
        Catch ex As Exception
            m_MessageBuff.AppendLine(ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' This returns the assigned value so that an assignment can be used as an expression in the Do
    ''' While test.
    ''' </summary>
    Private Function InlineAssignHelper(Of T)(ByRef Target As T, Value As T) As T
        Target = Value
        Return Value
    End Function
End Class
End Namespace
