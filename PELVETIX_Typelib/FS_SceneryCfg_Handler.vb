''' <summary>
''' Reads and changes one simulator's Scenery.CFG. [Area.NNN] sections become FS_SceneryArea
''' entries; every other section is kept as it is. Each change is saved to the file at once.
''' </summary>
Public Class FS_SceneryCfg_Handler
    Private mySimulatorType As DORMELIN_enums.FLIGHT_SIMULATORS
    Private myKnownPackages As DORMELIN_KnownPackages
    ''' <summary>
    ''' Path that Save writes to; set by Load.
    ''' </summary>
    Private myFileName As String
    ''' <summary>
    ''' Detected on Load and reused by Save, so the file keeps its encoding.
    ''' </summary>
    Private myEncoding As System.Text.Encoding
    ''' <summary>
    ''' Every trimmed, non-empty line outside the area sections, section headers included, in file
    ''' order.
    ''' </summary>
    Private myOtherLines As New List(Of String)
    ''' <summary>
    ''' Kept in layer order, lowest first.
    ''' </summary>
    Private myAreas As New List(Of FS_SceneryArea)

    Public Sub New(ByVal simulatorType As DORMELIN_enums.FLIGHT_SIMULATORS, ByVal knownPackages As DORMELIN_KnownPackages)
        mySimulatorType = simulatorType
        myKnownPackages = knownPackages
    End Sub

    Public Sub Load(ByVal fileName As String)
        myFileName = fileName
        myOtherLines.Clear()
        myAreas.Clear()
        Dim myText As String
        ' UTF-8 without BOM is the default; a byte order mark in the file overrides it.
        Using myReader As New System.IO.StreamReader(fileName, New System.Text.UTF8Encoding(False), True)
            myText = myReader.ReadToEnd
            myEncoding = myReader.CurrentEncoding
        End Using

        Dim myArea As FS_SceneryArea = Nothing
        ' Split on LF only; the Trim below removes the CR of CRLF lines.
        For Each myLine As String In myText.Split(Chr(10))
            myLine = myLine.Trim
            If myLine.StartsWith("[") Then
                myArea = Nothing
                ' Any header resets myArea, so the keys of sections that are not areas go to
                ' myOtherLines.
                If myLine.ToLower.StartsWith("[area.") Then
                    myArea = New FS_SceneryArea
                    ' Val reads the leading digits: "[Area.012]" gives Substring(6) = "012]" and
                    ' Val = 12.
                    myArea.Area = CInt(Val(myLine.Substring(6)))
                    myAreas.Add(myArea)
                End If
            End If
            If myArea Is Nothing Then
                If myLine <> "" Then myOtherLines.Add(myLine)
            ElseIf myLine.Contains("=") Then
                ' Splits at the first "=", so a value may itself contain "=".
                Dim myValue As String = myLine.Substring(myLine.IndexOf("=") + 1).Trim
                Select Case myLine.Substring(0, myLine.IndexOf("=")).Trim.ToLower
                    Case "title"
                        myArea.Title = myValue
                    Case "texture_id"
                        myArea.Texture_ID = CInt(Val(myValue))
                    Case "local"
                        myArea.Local = myValue
                    Case "layer"
                        myArea.Layer = CInt(Val(myValue))
                    Case "active"
                        ' Compared case-insensitively; any value other than TRUE reads as False.
                        myArea.Active = myValue.ToUpper = "TRUE"
                    Case "required"
                        myArea.Required = myValue.ToUpper = "TRUE"
                End Select
            End If
        Next
        ' OrderBy is stable, so areas with the same layer keep their file order.
        myAreas = myAreas.OrderBy(Function(a) a.Layer).ToList
    End Sub

    ''' <summary>
    ''' The Active flag of the area titled name, else of the one titled title; Nothing when neither
    ''' is listed.
    ''' </summary>
    Public Function getActive(ByVal name As String, ByVal title As String) As Boolean?
        Dim myArea As FS_SceneryArea = findArea(name, title)
        ' Nothing here gives a Boolean? without a value, not False.
        If myArea Is Nothing Then Return Nothing
        Return myArea.Active
    End Function

    Public Sub activateArea(ByVal package As DORMELIN_scenery_package, ByVal active As Boolean, ByVal nl2000Directory As String)
        Dim myArea As FS_SceneryArea = findArea(package.Name, package.Title)
        If myArea Is Nothing Then
            myArea = New FS_SceneryArea
            ' A new area is titled by Name and appended last, so Save gives it the highest layer.
            myArea.Title = package.Name
            myAreas.Add(myArea)
        End If
        ' Local is rewritten for an area that was found as well.
        myArea.Local = nl2000Directory & "\" & package.DestDir
        myArea.Active = active
        Save()
    End Sub

    ''' <summary>
    ''' Every installed package that is no update package and supports this simulator gets its
    ''' area. The DORMELIN areas go above the simulator's own areas, the higher getPriority the
    ''' higher the layer.
    ''' </summary>
    Public Sub applyDORMELIN(ByVal packages As Collection, ByVal nl2000Directory As String)
        ' Keyed by area reference; a package found under the same area as another overwrites its
        ' priority.
        Dim myPriorities As New Dictionary(Of FS_SceneryArea, Integer)
        For Each myPackage As DORMELIN_scenery_package In packages
            If Not myPackage.IsUpdatePackage AndAlso myPackage.SimulatorData(mySimulatorType).SimulatorSupported Then
                Dim myArea As FS_SceneryArea = findArea(myPackage.Name, myPackage.Title)
                If myArea Is Nothing Then
                    myArea = New FS_SceneryArea
                    myArea.Title = myPackage.Name
                    myArea.Local = nl2000Directory & "\" & myPackage.DestDir
                    myArea.Active = myPackage.SimulatorData(mySimulatorType).IsActive
                    myAreas.Add(myArea)
                End If
                myPriorities(myArea) = myKnownPackages.getPriority(System.IO.Path.GetFileName(myPackage.FileName))
            End If
        Next
        ' Areas of other packages keep their order at the bottom, and package areas follow by
        ' ascending priority. Example: simulator areas A, B and package areas P (priority 2), Q
        ' (priority 1) give A, B, Q, P, which Save numbers as layers 1 to 4.
        myAreas = myAreas.Where(Function(a) Not myPriorities.ContainsKey(a)).Concat(
            myAreas.Where(Function(a) myPriorities.ContainsKey(a)).OrderBy(Function(a) myPriorities(a))).ToList
        Save()
    End Sub

    Public Sub deleteArea(ByVal name As String)
        ' Compares only titles, without findArea's Title fallback, and removes every match.
        If myAreas.RemoveAll(Function(a) a.Title = name) > 0 Then
            Save()
        End If
    End Sub

    Private Function findArea(ByVal name As String, ByVal title As String) As FS_SceneryArea
        ' Name is tried first; Title only when it is not empty.
        Dim myArea As FS_SceneryArea = myAreas.Find(Function(a) a.Title = name)
        If myArea Is Nothing AndAlso title <> "" Then
            myArea = myAreas.Find(Function(a) a.Title = title)
        End If
        Return myArea
    End Function

    ''' <summary>
    ''' Numbers the areas and layers from 1 without gaps, in layer order, and writes the file as the
    ''' simulator does.
    ''' </summary>
    Private Sub Save()
        Dim myText As New System.Text.StringBuilder
        For Each myLine As String In myOtherLines
            ' A blank line goes before each header except at the very start.
            If myLine.StartsWith("[") AndAlso myText.Length > 0 Then myText.Append(vbCrLf)
            myText.Append(myLine & vbCrLf)
        Next
        For i = 0 To myAreas.Count - 1
            Dim myArea As FS_SceneryArea = myAreas(i)
            ' The new numbers are also stored in memory, so later lookups see the same layers as
            ' the file.
            myArea.Area = i + 1
            myArea.Layer = i + 1
            myText.Append(vbCrLf & "[Area." & myArea.Area.ToString("000") & "]" & vbCrLf)
            myText.Append("Title=" & myArea.Title & vbCrLf)
            ' A Texture_ID of 0 is left out of the file.
            If myArea.Texture_ID <> 0 Then myText.Append("Texture_ID=" & myArea.Texture_ID & vbCrLf)
            myText.Append("Local=" & myArea.Local & vbCrLf)
            myText.Append("Layer=" & myArea.Layer & vbCrLf)
            myText.Append("Active=" & If(myArea.Active, "TRUE", "FALSE") & vbCrLf)
            myText.Append("Required=" & If(myArea.Required, "TRUE", "FALSE") & vbCrLf)
        Next
        ' Rewrites the whole file in the encoding found on Load.
        System.IO.File.WriteAllText(myFileName, myText.ToString, myEncoding)
    End Sub
End Class
