' Imports family parameters and shared parameters into an open Revit family document and removes a
' project-level shared parameter binding. The caller sets the file names, paths and import flags,
' or reads them from the registry through GetSharedParameterFile. It then calls
' LoadParametersFromFile, which parses the family parameter text file into FamilyParam records and
' opens the shared parameter file through the Revit application. AddParameters then adds both
' kinds through the document's FamilyManager and updates the import and error counters. Every
' problem is appended to MessageManager.MessageBuff rather than thrown, and Option Compare Text
' makes every string "=" and Select Case in the file case-insensitive.
Option Compare Text

Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports System
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Reflection
Imports System.Collections

Namespace Gravity.API.Parameter.Tools
Friend Class FamilyParameterAssigner

    Private m_App As Autodesk.Revit.ApplicationServices.Application
    ''' <summary>
    ''' Taken from the document at construction; every add, lookup and removal in this class goes
    ''' through this one manager.
    ''' </summary>
    Private m_Manager As Autodesk.Revit.DB.FamilyManager = Nothing
    Private m_AssemblyPath As String
    Private m_AddinVersion As String
    ''' <summary>
    ''' Set only after a successful load, so later calls to LoadParametersFromFile return True at
    ''' once without rereading either file.
    ''' </summary>
    Private m_ParamLoaded As Boolean

    ''' <summary>
    ''' Keyed by parameter name; when a name appears twice in the file, the first line with it wins.
    ''' </summary>
    Private m_FamilyParams As Dictionary(Of String, FamilyParam)
    ''' <summary>
    ''' Stays Nothing until LoadSharedParameterFromFile opens a file; AddSharedParameter reads its
    ''' groups.
    ''' </summary>
    Private m_SharedFile As Autodesk.Revit.DB.DefinitionFile
    Private m_PathParametersFiles As String
    Private m_ParameterFileName As String ' fichier paramètre de famille
    Private m_ParameterFullFileName As String
    Private m_OtherParameterFullFileName As String
    Private m_SharedFileName As String ' fichier paramètre partagé
    Private m_SharedFullFileName As String
    ''' <summary>
    ''' These two flags and the arguments of AddParameters must all be True for the matching kind of
    ''' parameter to be imported.
    ''' </summary>
    Private m_ImportSharedParameters As Boolean
    Private m_ImportFamilyParameters As Boolean
    Private m_ListGroup As List(Of String) 'liste des groupe du fichier de paramètre partagé
    Private m_GroupChecked As New List(Of Integer) 'indice des groupes sélectionnés    
    ''' <summary>
    ''' Group names compared with the shared file's group names by List.Contains, which is
    ''' case-sensitive whatever Option Compare says.
    ''' </summary>
    Private m_GroupCheckedItem As New List(Of String)
    Private m_IsOtherProfilName As Boolean 'si nom de fichier de profil est défini autrement que par celui par défaut      
    ''' <summary>
    ''' Counters are reset at the start of each add pass, so they describe only the most recent
    ''' AddParameters call.
    ''' </summary>
    Private m_ErrorCount As Integer
    Private m_ImportCount As Integer
    Private m_ErrorSharedCount As Integer
    Private m_ImportSharedCount As Integer

    Sub New(ByVal App As Autodesk.Revit.ApplicationServices.Application, ByVal doc As Autodesk.Revit.DB.Document)
        m_App = App
        m_Manager = doc.FamilyManager
        m_FamilyParams = New Dictionary(Of String, FamilyParam)
        m_AssemblyPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        m_ParamLoaded = False
        ' The Revit version number becomes part of the registry lookup in GetSharedParameterFile,
        ' so each Revit version keeps its own settings.
        m_AddinVersion = App.VersionNumber
    End Sub

    Public Property ListGroup As List(Of String)
        Get
            Return m_ListGroup
        End Get
        Set(ByVal value As List(Of String))
            m_ListGroup = value
        End Set
    End Property

    Public Property GroupChecked As List(Of Integer)
        Get
            Return m_GroupChecked
        End Get
        Set(ByVal value As List(Of Integer))
            m_GroupChecked = value
        End Set
    End Property

    Public Property ParameterFileName As String
        Get
            Return m_ParameterFileName
        End Get
        Set(value As String)
            m_ParameterFileName = value
        End Set
    End Property

    Public Property SharedFileName As String
        Get
            Return m_SharedFileName
        End Get
        Set(value As String)
            m_SharedFileName = value
        End Set
    End Property

    Public Property ParameterFullFileName As String
        Get
            Return m_ParameterFullFileName
        End Get
        Set(value As String)
            m_ParameterFullFileName = value
        End Set
    End Property

    Public Property SharedFullFileName As String
        Get
            Return m_SharedFullFileName
        End Get
        Set(value As String)
            m_SharedFullFileName = value
        End Set
    End Property

    Public Property GroupCheckedItem As List(Of String)
        Get
            Return m_GroupCheckedItem
        End Get
        Set(ByVal value As List(Of String))
            m_GroupCheckedItem = value
        End Set
    End Property

    Public Property ImportSharedParameters As Boolean
        Get
            Return m_ImportSharedParameters
        End Get
        Set(ByVal value As Boolean)
            m_ImportSharedParameters = value
        End Set
    End Property

    Public Property ImportFamilyParameters As Boolean
        Get
            Return m_ImportFamilyParameters
        End Get
        Set(ByVal value As Boolean)
            m_ImportFamilyParameters = value
        End Set
    End Property

    Public Property IsOtherProfilName As Boolean
        Get
            Return m_IsOtherProfilName
        End Get
        Set(value As Boolean)
            m_IsOtherProfilName = value
        End Set
    End Property

    Public Property OtherParameterFullFileName As String
        Get
            Return m_OtherParameterFullFileName
        End Get
        Set(value As String)
            m_OtherParameterFullFileName = value
        End Set
    End Property

    Public Property PathParametersFiles As String
        Get
            Return m_PathParametersFiles
        End Get
        Set(value As String)
            m_PathParametersFiles = value
        End Set
    End Property

    Public ReadOnly Property ErrorCount As Integer
        Get
            Return m_ErrorCount
        End Get
    End Property

    Public ReadOnly Property ImportCount As Integer
        Get
            Return m_ImportCount
        End Get
    End Property

    Public ReadOnly Property ImportSharedCount As Integer
        Get
            Return m_ImportSharedCount
        End Get
    End Property

    Public ReadOnly Property ErrorSharedCount As Integer
        Get
            Return m_ErrorSharedCount
        End Get
    End Property

    ''' <summary>
    ''' The argument gives the folder of the shared parameter file only; the family file is read
    ''' from ParameterFullFileName, which must be set beforehand. A missing file is not an error by
    ''' itself, but False is returned when both are missing.
    ''' </summary>
    Public Function LoadParametersFromFile(ByVal PathParametersFiles As String) As Boolean
        If m_ParamLoaded Then Return True
        Dim loaded As Boolean
        Dim ExistFamilyParametersFile As Boolean
        Dim ExistSharedParametersFile As Boolean
        ' A failed family parse stops everything before the shared file is touched and leaves
        ' m_ParamLoaded False, so a later call retries.
        loaded = Me.LoadFamilyParameterFromFile(ExistFamilyParametersFile)
        If loaded = False Then
            Return False
        End If
        ' The shared load result is only tested after the existence check, so the "no file"
        ' message takes priority over a load failure.
        loaded = Me.LoadSharedParameterFromFile(PathParametersFiles, ExistSharedParametersFile)
        If ExistFamilyParametersFile = False AndAlso ExistSharedParametersFile = False Then
            MessageManager.MessageBuff.AppendLine("Le fichier paramètres " & ParameterFileName & " ou " & SharedFileName & " n'existe pas dans le dossier : " & PathParametersFiles)
            Return False
        End If
        If loaded Then
            m_ParamLoaded = True
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True with Exist False when the file is absent. Otherwise each useful line must hold
    ''' exactly four whitespace-separated fields: name, group, type and instance flag, for example
    ''' "Largeur PG_GEOMETRY Length True". A malformed line or an exception aborts the load with
    ''' False.
    ''' </summary>
    Private Function LoadFamilyParameterFromFile(ByRef Exist As Boolean) As Boolean
        Exist = True
        If File.Exists(Me.ParameterFullFileName) = False Then
            Exist = False
            Return True
        End If

        Dim fileStream As FileStream = Nothing
        Dim streamReader As StreamReader = Nothing
        Try
            fileStream = New FileStream(Me.ParameterFullFileName, FileMode.Open, FileAccess.Read)
            streamReader = New StreamReader(fileStream)
            Dim line As String = String.Empty
            ' Counts every physical line, including blank and comment lines, so the numbers in
            ' duplicate messages match the line numbers of the file.
            Dim lineNumber As Integer = 0

            ' Assigns the next line and tests it for Nothing in one expression; Nothing marks end
            ' of file.
            While (InlineAssignHelper(line, streamReader.ReadLine())) IsNot Nothing

                lineNumber += 1
                ' test the line for blank
                Dim m As Match = Regex.Match(line, "^\s*$")

                If m.Success Then
                    Continue While
                End If

                ' test line for # or '
                m = Regex.Match(line, "^\s*['#''*'].*")

                ' The pattern is anchored, so only lines that start with ', # or * are skipped.
                If m.Success Then
                    Continue While
                End If

                ' Break the line into each parameter group. The groups are separated by whitespace characters.
                Dim lineFields() As String = Regex.Split(line, "\s+")

                ' eliminate "empty" fields that could have resulted from multiple blanks between parameter
                ' groups. This is to deal with blanks between groups that are not caught by the above code.
                Dim fields As New List(Of String)

                For Each s As String In lineFields
                    m = Regex.Match(s, "^\s*$")
                    If Not m.Success Then
                        fields.Add(s)
                    End If
                Next

                ' Check that all fields have been correctly entered in the text file
                If fields.Count <> 4 Then
                    MessageManager.MessageBuff.Append("Charge les paramètres de famille depuis le fichier FamilyParam.")
                    MessageManager.MessageBuff.Append("Ligne [" + line.ToString + "] n'est pas un format valide !." & vbCrLf)
                    Return False
                End If

                ' A name cannot contain spaces, because whitespace separates the fields.
                Dim Name As String = fields(0)
                Dim grname As String = fields(1)
                Dim idx As Integer = -1

                ' Drops an optional enumeration prefix with its separator. For
                ' "BuiltInParameterGroup.PG_TEXT" idx is 0 and the prefix is 21 characters long,
                ' so Substring(22) leaves "PG_TEXT"; a bare "PG_TEXT" gives idx -1 and is used as
                ' written.
                If 0 <= (InlineAssignHelper(idx, grname.ToLower.IndexOf("builtinparametergroup"))) Then
                    grname = grname.Substring(idx + 1 + "builtinparametergroup".Length)
                End If

                Dim group As ForgeTypeId = ParameterUtils.ConvertParamGroupToForgeTypeId(grname)
                Dim tpname As String = fields(2)
                ' Same prefix removal: "ParameterType.Text" gives idx 0, prefix length 13,
                ' Substring(14) leaves "Text".
                If 0 <= (InlineAssignHelper(idx, tpname.ToLower.IndexOf("parametertype"))) Then
                    tpname = tpname.Substring(idx + 1 + "parametertype".Length)
                End If

                Dim type As ForgeTypeId = ParameterUtils.ConvertParamTypeToForgeTypeId(tpname)
                ' Accepts "True" or "False" in any letter case; any other text throws, and the
                ' Catch below turns that into a failed load.
                Dim isInstance As Boolean = Convert.ToBoolean(fields(3))
                Dim fp As FamilyParam = New FamilyParam(Name, group, type, isInstance, lineNumber)

                ' test for uniqueness
                If m_FamilyParams.ContainsKey(Name) Then
                    ' A duplicate is reported but does not stop the load; the earlier definition
                    ' stays in the dictionary.
                    Dim fInError As FamilyParam = m_FamilyParams(Name)
                    Dim Msg As String = "Line " & fp.Line.ToString & " a un nom de paramètre en double avec la ligne " & fInError.Line.ToString & vbCrLf
                    MessageManager.MessageBuff.Append(Msg)
                Else
                    m_FamilyParams.Add(Name, fp)
                End If

            End While
        Catch ex As Exception
            ' Any read or parse exception fails the whole load, but the Finally block still closes
            ' the reader and the stream.
            MessageManager.MessageBuff.AppendLine(ex.Message)
            Return False
        Finally
            If streamReader IsNot Nothing Then
                streamReader.Close()
            End If

            If fileStream IsNot Nothing Then
                fileStream.Close()
            End If
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Builds the full path from the given folder and SharedFileName and overwrites
    ''' m_SharedFullFileName, so any earlier value of that property is replaced here.
    ''' </summary>
    Private Function LoadSharedParameterFromFile(ByVal PathParametersFiles As String, ByRef Exist As Boolean) As Boolean
        Exist = True
        m_SharedFullFileName = Path.Combine(PathParametersFiles, SharedFileName)
        If File.Exists(m_SharedFullFileName) = False Then
            Exist = False
            Return True
        End If

        ' Points the Revit application itself at this file, since OpenSharedParameterFile reads
        ' whichever file the application is set to; the setting stays in place after this call.
        m_App.SharedParametersFilename = m_SharedFullFileName
        Try
            ' OpenSharedParameterFile returns Nothing for a file it cannot parse. That case is
            ' reported here but still returns True; AddSharedParameter reports it again and stops.
            m_SharedFile = m_App.OpenSharedParameterFile()
            If Exist And m_SharedFile Is Nothing Then
                Dim Msg As String = String.Format("Le fichier {0} à un format invalide !.", m_SharedFullFileName)
                MessageManager.MessageBuff.AppendLine(Msg)
            End If
        Catch ex As Exception
            MessageManager.MessageBuff.AppendLine(ex.Message)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Runs up to three steps in order: family parameters, shared parameters, then removal of the
    ''' "NoEAN" parameter. Each step runs only if the previous ones succeeded. FamilyManager changes
    ''' need an open transaction on the family document, which the caller must provide.
    ''' </summary>
    Public Function AddParameters(ByVal pFamily As Boolean, ByVal pShared As Boolean) As Boolean
        Dim reussite As Boolean = True
        If reussite And pFamily And ImportFamilyParameters Then
            ' False means existing names are skipped one by one instead of cancelling the whole
            ' import.
            reussite = Me.AddFamilyParameter(False)
        End If
        If reussite And pShared And ImportSharedParameters Then
            reussite = Me.AddSharedParameter()
        End If
        If reussite And pShared And ImportSharedParameters Then ' suppression pour le melrono
            ' The removal depends on the same shared-import flags, so it does not run when shared
            ' parameters are not imported.
            reussite = RemoveSharedParameter(m_Manager, "NoEAN")
        End If

        Return reussite
    End Function

    ''' <summary>
    ''' With CancelIfAsError True, it only checks for name clashes with the family and reports each
    ''' one without adding anything. With False, it adds every loaded parameter whose name is not
    ''' already present.
    ''' </summary>
    Private Function AddFamilyParameter(ByVal CancelIfAsError As Boolean) As Boolean
        Dim bOK As Boolean = True
        ' An existing but empty or all-comment file counts as failure; when the file is absent, an
        ' empty dictionary simply adds nothing.
        If File.Exists(ParameterFullFileName) AndAlso (m_FamilyParams.Count = 0) Then
            MessageManager.MessageBuff.AppendLine("Aucun paramètre de famille disponible pour l'ajout !.")
            bOK = False
        End If

        If bOK And CancelIfAsError Then
            For Each m_Param As FamilyParameter In m_Manager.Parameters
                Dim Name As String = m_Param.Definition.Name
                If m_FamilyParams.ContainsKey(Name) Then
                    bOK = False
                    Dim fInError As FamilyParam = m_FamilyParams(Name)
                    MessageManager.MessageBuff.Append("Ligne " & fInError.Line.ToString & " : le nom du paramètre " & fInError.Name & " existe déjà dans le document famille !." & vbCrLf)
                End If
            Next
        End If

        ' Exceptions on single parameters are logged and the loop continues, so this branch
        ' returns True even when some additions failed.
        If bOK And Not CancelIfAsError Then
            m_ErrorCount = 0 'nettoyage du compteur d'erreurs
            m_ImportCount = 0
            For Each fp In m_FamilyParams.Values
                Try
                    ' The existence test is case-insensitive under Option Compare Text, so
                    ' "largeur" in the file is skipped when "Largeur" already exists.
                    If Me.ExistParameter(m_Manager, fp.Name) = False Then
                        m_Manager.AddParameter(fp.Name, fp.Group, fp.Type, fp.IsInstance)
                        m_ImportCount += 1
                    End If
                Catch ex As Exception
                    MessageManager.MessageBuff.AppendLine(ex.Message)
                    ' Set to 1 rather than incremented, so ErrorCount tells only whether any
                    ' family addition failed, not how many did.
                    m_ErrorCount = 1
                End Try
            Next
            Return True
        End If

        Return bOK
    End Function

    ''' <summary>
    ''' Adds each definition in the checked groups of the opened shared file when no parameter of
    ''' that name exists yet. It counts successes and exceptions, and returns False only when the
    ''' file exists but could not be parsed.
    ''' </summary>
    Public Function AddSharedParameter() As Boolean

        m_ImportSharedCount = 0
        m_ErrorSharedCount = 0

        ' With no group checked nothing is added and both counters stay at zero.
        If (m_GroupCheckedItem.Count > 0) Then
            If File.Exists(Me.SharedFullFileName) AndAlso m_SharedFile Is Nothing Then
                MessageManager.MessageBuff.AppendLine(SharedFileName + " à un format invalide !.")
                Return False
            End If
            For Each group As DefinitionGroup In m_SharedFile.Groups
                If (m_GroupCheckedItem.Contains(group.Name)) Then
                    For Each df As ExternalDefinition In group.Definitions
                        Dim fp As FamilyParameter = Nothing
                        ' FamilyManager.Parameter looks the name up in the family, so a definition
                        ' whose name is already used is skipped without counting as an error.
                        If m_Manager.Parameter(df.Name) Is Nothing Then

                            Try

                                ' Names matching a prefix from AsExtDefinition become instance
                                ' parameters. "Ligne texte multiligne" goes to the Text group,
                                ' "GlobalDim" to General and the others to Identity Data; Select
                                ' Case ignores letter case here.
                                If AsExtDefinition(df.Name) = True Then ' ajout du paramètre Dim, on GTIN_Code 04/05/2021
                                    Select Case df.Name
                                        Case "Ligne texte multiligne"
                                            fp = m_Manager.AddParameter(df, GroupTypeId.Text, True)
                                        Case "GlobalDim"
                                            fp = m_Manager.AddParameter(df, GroupTypeId.General, True)
                                        Case Else
                                            fp = m_Manager.AddParameter(df, GroupTypeId.IdentityData, True)
                                    End Select
                                Else
                                    ' Ajout du paramètre
                                    If df.Name.StartsWith("Ifc") Then 'id uniquement pour les paramètres ifc
                                        ' Definitions whose names start with "Ifc" go to the IFC
                                        ' group as type parameters, the last argument being False.
                                        fp = m_Manager.AddParameter(df, GroupTypeId.Ifc, False)
                                    Else
                                        ' Ajout du paramètre
                                        Dim paramType As ForgeTypeId = New ForgeTypeId
                                        If paramType IsNot Nothing Then
                                            fp = m_Manager.AddParameter(df, paramType, True)
                                        End If
                                    End If
                                End If

                                ' Only additions that returned a parameter are counted, so a
                                ' definition that fell through every branch is counted neither as
                                ' imported nor as an error.
                                If fp IsNot Nothing Then m_ImportSharedCount += 1

                            Catch ex As Exception
                                MessageManager.MessageBuff.AppendLine(ex.Message)
                                ' Each exception increments the count and the loop continues with
                                ' the next definition.
                                m_ErrorSharedCount += 1
                            End Try

                        End If

                    Next
                End If
            Next

        End If

        Return True

    End Function

    Private Function AddSharedParameterMELRONO() As Boolean
        Dim sharedParameterFilePath As String = "\\nas.example\Data\Selrilin\MELRONO\MELRONO\Datas"
        Dim sharedParameterFile As String = "Shared Parameter Melrono.txt"

        If File.Exists(sharedParameterFilePath) AndAlso sharedParameterFile Is Nothing Then
            MessageManager.MessageBuff.AppendLine("Shared Parameter Melrono.txt a un format non valide.")
            Return False
        End If

        Dim paramType As ForgeTypeId = New ForgeTypeId

        For Each group As DefinitionGroup In m_SharedFile.Groups
            For Each df As ExternalDefinition In group.Definitions
                If m_Manager.Parameter(df.Name) Is Nothing Then
                    ' Add the parameter
                    Try
                        m_Manager.AddParameter(df, paramType, True)
                    Catch ex As Exception
                        MessageManager.MessageBuff.AppendLine(ex.Message)
                        Return False
                    End Try
                End If
            Next
        Next
        'Specific only for MELRONO project
        Return True

    End Function

    ''' <summary>
    ''' Prefix test rather than equality, so "EAN_Code_Box" matches "EAN_Code" and "Codification"
    ''' matches "Code". StartsWith here is case-sensitive.
    ''' </summary>
    Private Function AsExtDefinition(ByVal ExtDefinitionName As String) As Boolean
        Dim ListUse As New List(Of String)
        ListUse.Add("Dim")
        ListUse.Add("NoCAN")
        ListUse.Add("EAN_Code")
        ListUse.Add("GTIN_Code")
        ListUse.Add("Custom")
        ListUse.Add("CFC")
        ListUse.Add("Ligne texte multiligne")
        ListUse.Add("NoArticle")
        ListUse.Add("Articles")
        ListUse.Add("Code")
        ListUse.Add("GlobalDim")
        For Each s As String In ListUse
            If ExtDefinitionName.StartsWith(s) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Linear scan of the family's parameters; names compare case-insensitively because of Option
    ''' Compare Text.
    ''' </summary>
    Public Function ExistParameter(ByVal fManager As Autodesk.Revit.DB.FamilyManager, ByVal FindParameterName As String) As Boolean
        For Each fP As FamilyParameter In fManager.Parameters
            If fP.Definition.Name = FindParameterName Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the first parameter whose name matches case-insensitively, or Nothing when none
    ''' does.
    ''' </summary>
    Public Function GetParameter(ByVal fManager As Autodesk.Revit.DB.FamilyManager, ByVal FindParameterName As String) As FamilyParameter
        For Each fP As FamilyParameter In fManager.Parameters
            If fP.Definition.Name = FindParameterName Then
                Return fP
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Overload for a parameter list the caller already holds; same case-insensitive first-match
    ''' rule.
    ''' </summary>
    Private Function ExistParameter(ByVal FamilyParameter As System.Collections.Generic.IList(Of FamilyParameter), ByVal ParameterName As String) As Boolean
        For Each fp As Autodesk.Revit.DB.FamilyParameter In FamilyParameter
            If fp.Definition.Name = ParameterName Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Removes at most one parameter, the first with a matching name, and returns True whether or
    ''' not one was found.
    ''' </summary>
    Private Function RemoveSharedParameter(ByVal fManager As Autodesk.Revit.DB.FamilyManager, ByVal FindParameterName As String) As Boolean
        For Each fP As FamilyParameter In fManager.Parameters
            If fP.Definition.Name = FindParameterName Then
                fManager.RemoveParameter(fP)
                Exit For
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Assigns and returns the value, so a While condition can both store the line just read and
    ''' test it.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

    ''' <summary>
    ''' Returns every whitespace-separated token from each line that is not blank and not a comment.
    ''' Tokens from one line are not grouped together. On a read error it logs the message and
    ''' returns whatever was collected so far.
    ''' </summary>
    Public Function GetListGroupe(ByVal SharedParameterFullFileName As String) As List(Of String)

        Dim ListGroupe As List(Of String) = New List(Of String)
        ' An empty argument returns an empty list at once, so the default path of
        ' m_SharedFullFileName is never used here.
        If SharedParameterFullFileName = String.Empty Then Return ListGroupe

        If SharedParameterFullFileName = String.Empty Then SharedParameterFullFileName = m_SharedFullFileName

        Dim fileStream As FileStream = Nothing
        Dim streamReader As StreamReader = Nothing
        Try
            fileStream = New FileStream(SharedParameterFullFileName, FileMode.Open, FileAccess.Read)
            streamReader = New StreamReader(fileStream)
            Dim line As String = String.Empty
            Dim lineNumber As Integer = 0

            While (InlineAssignHelper(line, streamReader.ReadLine())) IsNot Nothing

                lineNumber += 1
                ' test the line for blank
                Dim m As Match = Regex.Match(line, "^\s*$")

                If m.Success Then
                    Continue While
                End If

                ' test line for # or '
                m = Regex.Match(line, "\s*['#''*'].*")

                ' This pattern is not anchored, so any line containing ', # or * anywhere is
                ' skipped, not only lines starting with one.
                If m.Success Then
                    Continue While
                End If

                ' Break the line into each parameter group. The groups are separated by whitespace characters.
                Dim lineFields() As String = Regex.Split(line, "\s+")

                ' eliminate "empty" fields that could have resulted from multiple blanks between parameter

                For Each s As String In lineFields
                    ' Regex.Split yields empty strings for leading or trailing whitespace; this
                    ' filter keeps them out of the list.
                    m = Regex.Match(s, "^\s*$")
                    If Not m.Success Then
                        ListGroupe.Add(s)
                    End If
                Next

            End While

        Catch ex As Exception
            MessageManager.MessageBuff.AppendLine(ex.Message)
        Finally
            If streamReader IsNot Nothing Then
                streamReader.Close()
            End If

            If fileStream IsNot Nothing Then
                fileStream.Close()
            End If
        End Try

        Return ListGroupe

    End Function

    ''' <summary>
    ''' Reads the folder and file name from HKEY_CURRENT_USER under this Revit version and the
    ''' AUTOPARAMETER section. It stores both in the fields, so a later load and
    ''' ExistSharedParameterFile use them. A missing folder value yields just the file name.
    ''' </summary>
    Public Function GetSharedParameterFile() As String
        m_PathParametersFiles = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegSZ(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "PathParametersFiles", String.Empty, False)
        m_SharedFileName = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegSZ(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "SharedFileName", "Shared Parameter Gravity.txt", False)
        m_SharedFullFileName = IO.Path.Combine(m_PathParametersFiles, m_SharedFileName)
        Return m_SharedFullFileName
    End Function

    ''' <summary>
    ''' Same as the other overload, but the file name comes from the caller instead of the registry.
    ''' </summary>
    Public Function GetSharedParameterFile(ByVal SharedFileName As String) As String
        m_PathParametersFiles = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegSZ(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "PathParametersFiles", String.Empty, False)
        m_SharedFileName = SharedFileName
        m_SharedFullFileName = IO.Path.Combine(m_PathParametersFiles, m_SharedFileName)
        Return m_SharedFullFileName
    End Function

    ''' <summary>
    ''' Tests whatever full path was last stored, whether by a setter, GetSharedParameterFile or
    ''' LoadSharedParameterFromFile.
    ''' </summary>
    Public Function ExistSharedParameterFile() As Boolean
        Return IO.File.Exists(SharedFullFileName)
    End Function

End Class

''' <summary>
''' Immutable record of one parsed line of the family parameter file; Line holds the source line
''' number and is used only in messages.
''' </summary>
Friend Class FamilyParam

    Private m_name As String
    Private m_group As ForgeTypeId
    Private m_type As ForgeTypeId
    Private m_isInstance As Boolean
    Private m_line As Integer

    ''' <summary>
    ''' Private so that a record cannot be built without all of its values.
    ''' </summary>
    Private Sub New()
        ' no implementation
    End Sub

    Public Sub New(ByVal name As String, ByVal group As ForgeTypeId, ByVal type As ForgeTypeId,
    ByVal isInstance As Boolean, ByVal line As Integer)
        Me.m_name = name
        Me.m_group = group
        Me.m_type = type
        Me.m_isInstance = isInstance
        Me.m_line = line
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return Me.m_name
        End Get
    End Property

    Public ReadOnly Property Group() As ForgeTypeId
        Get
            Return Me.m_group
        End Get
    End Property

    Public ReadOnly Property Type() As ForgeTypeId
        Get
            Return Me.m_type
        End Get
    End Property

    Public ReadOnly Property IsInstance() As Boolean
        Get
            Return Me.m_isInstance
        End Get
    End Property

    Public ReadOnly Property Line() As Integer
        Get
            Return Me.m_line
        End Get
    End Property
End Class

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdRemoveParameter
    Implements IExternalCommand

    ''' <summary>
    ''' Removes every project parameter binding named "NoEAN" from the active document inside one
    ''' transaction. It returns Failed and rolls back on any exception.
    ''' </summary>
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef messages As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim myObj = commandData.Application.ActiveUIDocument.Document.ParameterBindings

        Dim it As DefinitionBindingMapIterator = myObj.ForwardIterator

        Dim trans As Transaction = New Autodesk.Revit.DB.Transaction(commandData.Application.ActiveUIDocument.Document, "Purge les paramètres partagés")
        trans.Start()
        Try
            ' Matching keys are collected first and removed after the loop, so the binding map is
            ' not changed while the iterator walks it.
            Dim toRemove As New List(Of Definition)
            While it.MoveNext

                Dim key As Definition = it.Key

                ' String.Equals is ordinal and case-sensitive, unlike "=" under Option Compare
                ' Text, so only the exact spelling "NoEAN" matches.
                If key.Name.Equals("NoEAN") Then
                    toRemove.Add(key)
                End If

            End While
            For Each key As Definition In toRemove
                myObj.Remove(key)
            Next
        Catch ex As Exception
            ' After a rollback the status is no longer Started, so the Finally block does not
            ' commit; the Finally block still runs before Failed is returned.
            trans.RollBack()
            TaskDialog.Show("Erreur", ex.Message)
            Return Result.Failed
        Finally
            ' Commits on the normal path, including when no binding matched and nothing was
            ' removed.
            If trans.GetStatus() = TransactionStatus.Started Then trans.Commit()
        End Try

        Return Result.Succeeded
    End Function

End Class

End Namespace
