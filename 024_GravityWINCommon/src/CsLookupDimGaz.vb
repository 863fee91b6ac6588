Option Compare Text

Imports System.IO

Imports Gravity.WIN.Common.FilesFolders

''' <summary>
''' class qui gère l'extraction des données du fichier Csv "DimsGazLookup.csv"
''' </summary>
''' <remarks></remarks>
Public Class CsLookupDimGaz

    ''' <summary>
    ''' Appended to every Diameter cell on import, so a CSV value such as 3/4 is stored as 3/4
    ''' followed by a double-quote character.
    ''' </summary>
    Const quote As String = Chr(34) 'caractère double apostrophe
    Private m_AddInVersion As String
    Private m_CsvFileName As String
    Private m_DimGazDataTable As DataTable
    Private m_DimGazCollection As ObjectModel.ObservableCollection(Of ItemDimGaz)
    Private m_ExistCvsDimGaz As Boolean = False
    ''' <summary>
    ''' constructeur vide
    ''' import que les données de la dernière version chargée dans le revit
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' A new instance starts with this field set to Nothing, which VB treats as equal to
        ' String.Empty, so the version is always looked up here.
        If m_AddInVersion = String.Empty Then
            m_AddInVersion = FileFolderWinUtils.GetAddInVersion()
        End If
        ' Cleared before the lookup. The import below uses whatever m_CsvFileName holds after
        ' GetCvsDimGazFile returns, and it runs only when that call returns True.
        m_CsvFileName = String.Empty
        m_ExistCvsDimGaz = FileFolderAppUtils.GetCvsDimGazFile(m_AddInVersion, m_CsvFileName)
        If m_ExistCvsDimGaz Then
            ImportCsvToDataTable(m_CsvFileName)
        End If
    End Sub
    ''' <summary>
    ''' constructeur charge le fichier CcvFileName des dimensions et diamètres gaz et/ou eau
    ''' </summary>
    ''' <param name="CsvFileName">
    ''' pour les tests
    ''' nom du fichier csv à charger avec les dimensions mécaniques et/ou les diamètres des gaz
    ''' </param>
    ''' <param name="VersionNumber">
    ''' numéro de la version Addin chargée
    ''' si vide = version latest
    ''' </param>
    ''' <remarks></remarks>
    Public Sub New(ByVal CsvFileName As String, ByVal VersionNumber As String)
        m_CsvFileName = CsvFileName
        m_AddInVersion = VersionNumber
        m_ExistCvsDimGaz = False
        'test si le fichier apssé en argument existe
        If File.Exists(m_CsvFileName) Then
            m_ExistCvsDimGaz = True
        Else
            ' on charge la version par défaut
            m_CsvFileName = String.Empty
            ' Reached when the given path does not exist; File.Exists is also False for Nothing or
            ' an empty string. VersionNumber is passed on as given, even when it is empty.
            m_ExistCvsDimGaz = FileFolderAppUtils.GetCvsDimGazFile(m_AddInVersion, m_CsvFileName)
        End If
        ' on importe le fichier found
        If m_ExistCvsDimGaz Then
            ImportCsvToDataTable(m_CsvFileName)
        End If
    End Sub

    ''' <summary>
    ''' version utilisée de l'addin
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VersionNumber() As String
        Get
            Return Me.m_AddInVersion
        End Get
        Set(ByVal value As String)
            Me.m_AddInVersion = value
        End Set
    End Property
    ''' <summary>
    ''' propriété nom du fichier à extraire ses données pour la create la dictionnaire des dimensions mécaniques et Gaz
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CsvFileName() As String
        Get
            Return Me.m_CsvFileName
        End Get
        Set(ByVal value As String)
            Me.m_CsvFileName = value
        End Set
    End Property
    ''' <summary>
    ''' datatable flagged XmlIgnore pour ne pas sérializer cette Datatable
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Xml.Serialization.XmlIgnoreAttribute()> _
    Public ReadOnly Property DimGazDataTable() As DataTable
        Get
            Return m_DimGazDataTable
        End Get
    End Property
    ''' <summary>
    ''' list of dims gaz items to class ItemDimGaz 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Propriété non joignable par soucis de Binding à la Datagrid </remarks>
    <Xml.Serialization.XmlIgnoreAttribute()> _
    Public ReadOnly Property DimGazCollection() As ObjectModel.ObservableCollection(Of ItemDimGaz)
        Get
            Return m_DimGazCollection
        End Get
    End Property

    ''' <summary>
    ''' flag existance du fichier csv des lookup
    ''' _addVersion et Foldername du fichier pour retrouver son existence (version par default "latest")
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ExistCvsDimGaz() As Boolean
        Get
            Return m_ExistCvsDimGaz
        End Get
        Set(ByVal value As Boolean)
            ' Setting this flag loads nothing. Only the constructors act on it.
            m_ExistCvsDimGaz = value
        End Set
    End Property
#Region "publics functions"

#Region "DimGaz Datatable"
    ''' <summary>
    ''' init Datatable de base
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InitDataTable() As DataTable
        ' Fixed schema with the eight columns that the import maps into ItemDimGaz. It is built
        ' without reading a file and is not the table that DimGazDataTable returns.
        Dim dResult As New DataTable
        dResult.Columns.Add("Diameter", Type.GetType("System.String"))
        dResult.Columns.Add("d", Type.GetType("System.Double"))
        dResult.Columns.Add("Type", Type.GetType("System.Int32"))
        dResult.Columns.Add("di", Type.GetType("System.Double"))
        dResult.Columns.Add("de", Type.GetType("System.Double"))
        dResult.Columns.Add("lg", Type.GetType("System.Double"))
        dResult.Columns.Add("DN", Type.GetType("System.Double"))
        dResult.Columns.Add("IsGaz", Type.GetType("System.Int32"))
        Return dResult
    End Function
    ''' <summary>
    ''' get La Datatable
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataTable() As DataTable
        ' Re-imports on every call when the file exists, replacing both the table and
        ' DimGazCollection with new instances, so references taken earlier keep the old data. When
        ' the file is missing, the last table is returned, which is Nothing if no import ever ran.
        If File.Exists(m_CsvFileName) Then
            ImportCsvToDataTable(m_CsvFileName)
        End If
        Return m_DimGazDataTable
    End Function

    ''' <summary>
    ''' The first line holds typed headers. Split is a plain comma split with no quote handling, so
    ''' no field may contain a comma. Every data line needs at least as many fields as the header,
    ''' or values(iColCpt) throws.
    ''' </summary>
    Private Sub ImportCsvToDataTable(ByVal sFileName As String)
        'ici il faut décliner la csv en datatable
        m_DimGazDataTable = New DataTable
        m_DimGazCollection = New ObjectModel.ObservableCollection(Of ItemDimGaz)
        Using sr As New StreamReader(sFileName)

            'traitement de la première ligne headers
            Dim fields As String() = sr.ReadLine().Split(CChar(","))
            Dim iTemp As Integer
            Dim dTemp As Double
            For Each field As String In fields
                Dim sHeaderfFormat As String = String.Empty 'le format
                Dim sHeaderName As String = String.Empty
                Dim oType As Type = Type.GetType("System.String") 'le type par défaut
                sHeaderName = GetHeaderName(field, sHeaderfFormat)
                ' Option Compare Text makes these Case matches and the IsGaz test
                ' case-insensitive.
                Select Case sHeaderfFormat

                    Case "##length##"
                        'la colonne sera des double float
                        oType = Type.GetType("System.Double")

                    Case "##Number##"
                        If sHeaderName = "IsGaz" Then
                            'la colonne sera des entier Int32
                            oType = Type.GetType("System.Int32")
                        End If

                    ' Only an empty header field gives an empty format, so the Diameter column
                    ' comes from a blank header. The item mapping reads Diameter, d, Type, di, de,
                    ' lg, DN and IsGaz by name, so all of them must exist.
                    Case "" 'le Diamètre
                        sHeaderName = "Diameter"
                        oType = Type.GetType("System.String")

                End Select
                'on ajoute la column
                m_DimGazDataTable.Columns.Add(sHeaderName, oType)
            Next

            'traitement des lignes suivantes
            While Not sr.EndOfStream
                ' Each line becomes one DataRow and one ItemDimGaz. IsGaz on the item is True only
                ' when the cell converts to exactly 1.
                Dim values As String() = sr.ReadLine().Split(CChar(","))
                Dim dr As DataRow = m_DimGazDataTable.NewRow()
                For iColCpt As Integer = 0 To fields.Length - 1
                    Dim columnType As Type = m_DimGazDataTable.Columns(iColCpt).DataType 'le type de la colonne
                    Select Case iColCpt
                        Case 0
                            dr(iColCpt) = values(iColCpt) & quote 'le diamètre on ajoute un double quote
                        Case Else
                            Select Case columnType
                                Case Type.GetType("System.String")
                                    dr(iColCpt) = values(iColCpt)
                                Case Type.GetType("System.Int32")
                                    ' Invariant culture with NumberStyles.Number: "1.0" gives 1
                                    ' for an Int32 column, while "1.5" fails. A value that fails
                                    ' to parse leaves the cell as DBNull.
                                    If Int32.TryParse(values(iColCpt), System.Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, iTemp) Then
                                        dr(iColCpt) = iTemp
                                    End If
                                Case Type.GetType("System.Double")
                                    If Double.TryParse(values(iColCpt), System.Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, dTemp) Then
                                        dr(iColCpt) = dTemp
                                    End If
                            End Select
                    End Select
                Next
                ' on ajoute la ligne à la datatable
                m_DimGazDataTable.Rows.Add(dr)
                'on créée l'item dans la liste m_DimGazCollection
                m_DimGazCollection.Add(
                    New ItemDimGaz With {
                    .Diameter = dr("Diameter").ToString(),
                    .d = If(dr.IsNull("d"), 0.0, Convert.ToDouble(dr("d"))),
                    .Type = If(dr.IsNull("Type"), 0, Convert.ToInt32(dr("Type"))),
                    .di = If(dr.IsNull("di"), 0.0, Convert.ToDouble(dr("di"))),
                    .de = If(dr.IsNull("de"), 0.0, Convert.ToDouble(dr("de"))),
                    .lg = If(dr.IsNull("lg"), 0.0, Convert.ToDouble(dr("lg"))),
                    .DN = If(dr.IsNull("DN"), 0.0, Convert.ToDouble(dr("DN"))),
                    .IsGaz = Not dr.IsNull("IsGaz") AndAlso Convert.ToInt32(dr("IsGaz")) = 1
                    })
            End While
        End Using

    End Sub

    ''' <summary>
    ''' Splits a header at its first '#'. For example, "d##length##" gives the name "d" and the
    ''' format "##length##" (first '#' at index 1, last at index 10, length 10). Text after the last
    ''' '#' is dropped. A non-empty header with no '#' makes Substring throw. An empty header leaves
    ''' Format untouched.
    ''' </summary>
    Private Function GetHeaderName(ByVal Value As String, ByRef Format As String) As String
        Dim result As String = String.Empty
        If Not String.IsNullOrEmpty(Value) Then
            result = Value.Substring(0, Value.IndexOf("#"c))
            Format = Value.Substring(Value.IndexOf("#"c), Value.LastIndexOf("#"c) - Value.IndexOf("#"c) + 1)
        End If
        Return result
    End Function

#End Region
#End Region

End Class
''' <summary>
''' classe de définition d'un Item DimGaz
''' </summary>
''' <remarks></remarks>
Public Class ItemDimGaz
    Private _Diameter As String
    Private _d, _di, _de, _lg, _DN As Double
    Private _Type As Integer
    Private _IsGaz As Boolean

    Public Sub New()

    End Sub

    Public Property Diameter() As String
        Get
            Return _Diameter
        End Get
        Set(ByVal value As String)
            _Diameter = value
        End Set
    End Property
    Public Property d() As Double
        Get
            Return _d
        End Get
        Set(ByVal value As Double)
            _d = value
        End Set
    End Property
    Public Property Type() As Integer
        Get
            Return _Type
        End Get
        Set(ByVal value As Integer)
            _Type = value
        End Set
    End Property
    Public Property di() As Double
        Get
            Return _di
        End Get
        Set(ByVal value As Double)
            _di = value
        End Set
    End Property
    Public Property de() As Double
        Get
            Return _de
        End Get
        Set(ByVal value As Double)
            _de = value
        End Set
    End Property
    Public Property lg() As Double
        Get
            Return _lg
        End Get
        Set(ByVal value As Double)
            _lg = value
        End Set
    End Property
    Public Property DN() As Double
        Get
            Return _DN
        End Get
        Set(ByVal value As Double)
            _DN = value
        End Set
    End Property
    Public Property IsGaz() As Boolean
        Get
            Return _IsGaz
        End Get
        Set(ByVal value As Boolean)
            _IsGaz = value
        End Set
    End Property
End Class
