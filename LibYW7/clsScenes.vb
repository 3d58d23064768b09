' Holds the project's scenes on top of the generic keyed base collection and converts them to and
' from a <SCENES> XML block. Loading clears the collection, splits the block into <SCENE> chunks,
' builds a scene from each, for version 5 also loads its RTF text from the project path, then adds
' it. Adding a scene subscribes to its Saved and Changed events, which are re-raised as one
' DidSomething update stream, and removal unsubscribes. Version 5 projects also write each scene's
' RTF file through SaveScenesRTFV5.
Imports System.IO
Imports System.Security.AccessControl
Imports LibLorbeto
Imports LibLorbeto.XMLClasses
Imports LibLorbeto.Globals
Imports LibLorbeto.Compat

Public Class clsScenes
    Inherits clsGenericBase(Of clsScene)

    Public Const OpenTag As String = "<SCENES>"
    Public Const CloseTag As String = "</SCENES>"

    Public Event LoadingNum(Scenenum As Integer)
    Public Event SavingNum(Scenenum As Integer)
    Public Event DidSomething(Update As IProjectUpdate)

#Region "Dat Functions"
    ''' <summary>
    ''' The scene with the given index number. NB Index is 1-based.
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SceneByIndex(Index As Integer) As clsScene

        Try
            ' - catches the error from ByIndex
            Return ByIndex(Index)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' The scene with the given ID
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SceneByID(ID As Integer) As clsScene

        Try
            ' - catches the error from ByID
            Return ByID(ID)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region "Add and Remove Functions"
    ''' <summary>
    ''' Adds an existing scene to the collection - use when loading the project
    ''' </summary>
    ''' <param name="Scene"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddScene(Scene As clsScene) As Boolean

        Try
            If MyBase.Added(Scene) Then
                Scene.AddedToProject = True
                AddScene = True
                AddHandlers(Scene)
            Else
                RemoveHandlers(Scene)
                AddScene = False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region " List Functions "
    ''' <summary>
    ''' Serialises only the scenes whose IDs appear in colIDS, in the order colIDS gives them,
    ''' wrapped in the same SCENES tags as the full export; each ID is looked up as a key of
    ''' colObjects and IDs not in the project are skipped without error, so an empty or unmatched
    ''' list yields just the open and close tags.
    ''' </summary>
    Public Function SelectedScenesAsXML(colIDS As clsCollection(Of Integer), UsingYWVersion As Integer, ProjectPath As String) As String

        Dim strReturn As String = ""
        Dim objSB As New Text.StringBuilder
        Dim objScene As clsScene
        Dim strKey As String

        Try

            objSB.AppendLine(vbTab & OpenTag)

            For Each strKey In colIDS

                If colObjects.Contains(strKey) Then
                    objScene = colObjects.Item(strKey)
                    objSB.AppendLine(objScene.DataAsXML(UsingYWVersion, ProjectPath))
                End If

            Next strKey

            objSB.AppendLine(vbTab & CloseTag)
            strReturn = objSB.ToString()

        Catch ex As Exception
            Throw ex
        End Try

        Return strReturn

    End Function
#End Region

#Region "XML Functions"

    Public Function DataAsXML_YW7() As String
        Return DataAsXML(7, "")
    End Function

    Public Function DataAsXML(UsingYWVersion As Integer, ProjectPath As String) As String

        Dim objScene As clsScene
        Dim objSB As New Text.StringBuilder

        ' Version 5 scenes need the project path to reach their RTF files; this check only logs,
        ' and serialisation still runs with the empty path.
        If UsingYWVersion = 5 And ProjectPath.Length = 0 Then
            cLog.AddError("FATAL ERROR - version 5 attempting to use DATAASXML in clsScenes with no projectpath supplied.", System.Reflection.MethodBase.GetCurrentMethod())
        End If

        Try
            objSB.AppendLine(vbTab & OpenTag)

            ' Walks the base collection by position from first to last, so the XML keeps the
            ' collection's own order.
            For index = colObjects.FirstIndex To colObjects.LastIndex
                objScene = colObjects.Item(index)
                objSB.AppendLine(objScene.DataAsXML(UsingYWVersion, ProjectPath))
            Next index

            objSB.AppendLine(vbTab & CloseTag)
            DataAsXML = objSB.ToString()
        Catch ex As Exception
            ' Only the message is carried into the new exception; callers see a plain Exception
            ' whatever the original type was.
            Throw New Exception(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Removes a scene
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <remarks></remarks>
    Public Sub RemoveSceneByID(ID As Integer)

        Dim objScene As clsScene

        ' Handlers are detached before the base removal so a removed scene's later Saved or
        ' Changed events no longer reach DidSomething; an unknown ID is only logged.
        If MyBase.IDUsed(ID) Then
            objScene = SceneByID(ID)
            RemoveHandlers(objScene)
            MyBase.RemoveByID(ID)
        Else
            cLog.AddAction("Tried to remove scene ID " & ID & " but it's not in the project.")
        End If
    End Sub

    Public Function CreateFromXML_YW7(XMLData As String) As Boolean

        ' Clearing first makes this a full replace rather than a merge; version 7 needs no project
        ' path because no RTF files are read.
        Clear()
        Try
            Return UpdateFromXML(XMLData, 7, "")
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function

    Public Function CreateFromXML(XMLData As String, UsingYWVersion As Integer, ProjectPath As String) As Boolean

        Clear()
        Try
            Return UpdateFromXML(XMLData, UsingYWVersion, ProjectPath)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns True on success; on any failure it logs and rethrows, and scenes added before the
    ''' failing chunk stay in the collection because nothing here removes them.
    ''' </summary>
    Private Function UpdateFromXML(XMLData As String, UsingYWVersion As Integer, ProjectPath As String) As Boolean

        Dim objScene As clsScene
        Dim strArr() As String

        UpdateFromXML = True

        Try

            ReDim strArr(1)

            ' Fills strArr with the text between the SCENES tags split at each closing SCENE tag,
            ' so every element but the trailing remainder should hold one scene.
            cXML.ExtractXMLArray(XMLData, OpenTag, CloseTag, "</SCENE>", strArr)

            For intIndex = 0 To strArr.Length - 1
                ' The case-insensitive test skips leftover fragments, such as whitespace after the
                ' last closing tag, that contain no scene.
                If Instr(1, strArr(intIndex), "<SCENE>", CompareMethod.Text) > 0 Then
                    ' The number reported is the chunk position plus one and is raised before the
                    ' scene is parsed, so it counts chunks rather than successfully loaded scenes.
                    RaiseEvent LoadingNum(intIndex + 1)
                    objScene = New clsScene
                    objScene.CreateFromXML(strArr(intIndex), UsingYWVersion)
                    If UsingYWVersion = 5 Then
                        If Not objScene.LoadRTFV5(ProjectPath) Then
                            Throw New Exception("Unable to load RTF file " & objScene.RTFFilename)
                        End If
                    End If
                    ' Scenes whose parsed ID is zero or negative are dropped silently instead of
                    ' being added.
                    If objScene.ID > 0 Then
                        ' A rejection by the base collection, such as a clash with an ID already
                        ' present, aborts the whole load through the catch below.
                        If Not AddScene(objScene) Then
                            Throw New Exception("Unable to add scene " & objScene.Title & " to project.")
                        End If
                    End If
                End If
            Next intIndex
            strArr = Nothing

        Catch ex As Exception
            UpdateFromXML = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Throw ex
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Forwards a scene's Saved event as a project update tagged with the scene record type and
    ''' that scene's ID.
    ''' </summary>
    Private Sub Handle_Saved(ID As Integer)
        RaiseEvent DidSomething(New ProjectUpdateSaved(eRecord.eScene, ID))
    End Sub
    Private Sub Handle_SceneChanged(ID As Integer)
        RaiseEvent DidSomething(New ProjectUpdateChanged(eRecord.eScene, ID))
    End Sub

    Private Sub RemoveHandlers(Scene As clsScene)
        Try
            RemoveHandler Scene.Saved, AddressOf Handle_Saved
            RemoveHandler Scene.Changed, AddressOf Handle_SceneChanged
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Private Sub AddHandlers(Scene As clsScene)
        Try
            AddHandler Scene.Saved, AddressOf Handle_Saved
            AddHandler Scene.Changed, AddressOf Handle_SceneChanged
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False if any scene reports it could not save its RTF file, yet every remaining scene
    ''' is still attempted; an exception thrown while saving one scene is logged and does not change
    ''' the result.
    ''' </summary>
    Public Function SaveScenesRTFV5(ProjectPath As String) As Boolean
        Dim objScene As clsScene
        Dim strRTFPath As String

        SaveScenesRTFV5 = True
        strRTFPath = RTFPathV5(ProjectPath)
        Try
            ' A failure to create the RTF folder is ignored here; any resulting problem shows up
            ' when the individual saves run.
            cFile.MkMissingDir(strRTFPath)
        Catch ex As Exception

        End Try
        Try
            For Each objScene In MyBase.colObjects
                Try
                    If Not objScene.SaveRTFV5(ProjectPath) Then
                        cLog.Add("Could not save scene file " & objScene.RTFFilename)
                        SaveScenesRTFV5 = False
                    End If
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                End Try
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            SaveScenesRTFV5 = False
        End Try

    End Function

End Class
