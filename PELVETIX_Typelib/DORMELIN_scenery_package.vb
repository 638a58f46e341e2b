''' <summary>
''' One DORMELIN scenery package. Its record (the .nl2 header) is written and read here; a package
''' file also has numbered cabinet files beside it that hold the packaged files, each file's bytes
''' in list order within its cabinet.
''' </summary>
Public Class DORMELIN_scenery_package
    ''' <summary>
    ''' savePackage writes this string first and readPackage checks it first, so a file that starts
    ''' with any other string counts as foreign and sets FailedToRead.
    ''' </summary>
    Private Const myMarker As String = "DORMELIN scenery package"
    ''' <summary>
    ''' readPackage compares for equality, not for a range, so any change to this number makes every
    ''' record written with the old number unreadable.
    ''' </summary>
    Private Const myFormatVersion As Integer = 1

    ''' <summary>
    ''' The identity, the same across versions. The scenery.cfg area is titled by it.
    ''' </summary>
    Public Name As String
    ''' <summary>
    ''' findArea in FS_SceneryCfg_Handler falls back to this when no area carries Name as its title.
    ''' </summary>
    Public Title As String
    Public Comment As String
    ''' <summary>
    ''' Stored in the record as a PNG block; when Bmp is Nothing the block length is 0.
    ''' </summary>
    Public Bmp As Bitmap
    Public Required As Boolean
    Public CheckSimulators As Boolean
    ''' <summary>
    ''' applyDORMELIN in FS_SceneryCfg_Handler skips update packages, so they get no scenery area of
    ''' their own.
    ''' </summary>
    Public IsUpdatePackage As Boolean
    ''' <summary>
    ''' Comma-separated names or titles, "" when none.
    ''' </summary>
    Public Prerequired As String = ""
    Public MinInstallerVersion As String = ""
    ''' <summary>
    ''' Relative folder under which every folder that is not %FS%\ is unpacked
    ''' (destDir\DestDir\folder); the scenery.cfg Local path is built from it too.
    ''' </summary>
    Public DestDir As String
    ''' <summary>
    ''' Root that savePackage reads the source files from (InstallPath\DestDir\folder\file) and that
    ''' uninstallPackage deletes from.
    ''' </summary>
    Public InstallPath As String
    Public Hash As Integer
    ''' <summary>
    ''' Set by readPackage; uninstallPackage deletes this file, and applyDORMELIN takes the file
    ''' name part of it to look up the priority.
    ''' </summary>
    Public FileName As String
    Public FailedToRead As Boolean
    Public WarningConflict As Boolean
    Public WarningPrerequired As Boolean
    ''' <summary>
    ''' installPackage checks this before each file; when it is set, the install returns with the
    ''' files already unpacked left in place and no final 100 progress event.
    ''' </summary>
    Public ShuttingDown As Boolean

    ''' <summary>
    ''' Raised with 0 before the first file, after each file with the bytes done as a share of the
    ''' total, and with 100 at the end.
    ''' </summary>
    Public Event ProgressIndication(ByVal percent As Integer)
    Public Event ProgressFilename(ByVal filename As String)
    ''' <summary>
    ''' Raised for a missing cabinet or one shorter than its list; installPackage returns right
    ''' after it.
    ''' </summary>
    Public Event ShowError(ByVal message As String)

    ''' <summary>
    ''' One entry for each FLIGHT_SIMULATORS value, filled by the constructor; readPackage only
    ''' updates existing entries and never adds keys.
    ''' </summary>
    Private mySimulatorData As New Dictionary(Of FLIGHT_SIMULATORS, DORMELIN_scenery_package_simulatordata)
    ''' <summary>
    ''' DORMELIN_folder entries, each Path relative to DestDir.
    ''' </summary>
    Private myFolders As New Collection

    Public Sub New()
        For Each mySimulator As FLIGHT_SIMULATORS In [Enum].GetValues(GetType(FLIGHT_SIMULATORS))
            mySimulatorData.Add(mySimulator, New DORMELIN_scenery_package_simulatordata(mySimulator))
        Next
    End Sub

    ''' <summary>
    ''' Plain dictionary lookup: a value that is not defined in FLIGHT_SIMULATORS raises
    ''' KeyNotFoundException.
    ''' </summary>
    Public ReadOnly Property SimulatorData(ByVal simulator As FLIGHT_SIMULATORS) As DORMELIN_scenery_package_simulatordata
        Get
            Return mySimulatorData(simulator)
        End Get
    End Property

    ''' <summary>
    ''' A foreign or cut file sets FailedToRead. The picture is only read when readBitmap is set.
    ''' </summary>
    Public Sub readPackage(ByVal fileName As String, ByVal readBitmap As Boolean)
        ' Set before the Try, so the path is kept even when the read fails.
        Me.FileName = fileName
        ' Reset so an instance reused for a second file does not carry the earlier failure.
        FailedToRead = False
        Try
            Using myReader As New System.IO.BinaryReader(System.IO.File.OpenRead(fileName))
                ' OrElse skips the version read when the marker already differs; a file too short
                ' or not holding a string makes ReadString throw, which the Catch also turns into
                ' FailedToRead.
                If myReader.ReadString <> myMarker OrElse myReader.ReadInt32 <> myFormatVersion Then
                    FailedToRead = True
                    Return
                End If
                ' The order of the reads below must match savePackage field for field; ReadText
                ' gives back Nothing for a string stored as Nothing.
                Name = ReadText(myReader)
                Title = ReadText(myReader)
                Comment = ReadText(myReader)
                Required = myReader.ReadBoolean
                CheckSimulators = myReader.ReadBoolean
                IsUpdatePackage = myReader.ReadBoolean
                Prerequired = ReadText(myReader)
                MinInstallerVersion = ReadText(myReader)
                DestDir = ReadText(myReader)
                InstallPath = ReadText(myReader)
                Hash = myReader.ReadInt32
                ' A stored count of 0 runs no loop. Entries for simulators that are not in the
                ' dictionary are still read, so the stream stays aligned for the picture after
                ' them.
                For i = 1 To myReader.ReadInt32
                    Dim mySimulator As FLIGHT_SIMULATORS = myReader.ReadInt32
                    Dim mySupported As Boolean = myReader.ReadBoolean
                    Dim myActive As Boolean = myReader.ReadBoolean
                    If mySimulatorData.ContainsKey(mySimulator) Then
                        mySimulatorData(mySimulator).SimulatorSupported = mySupported
                        mySimulatorData(mySimulator).IsActive = myActive
                    End If
                Next
                ' The picture bytes are always consumed, even when readBitmap is False, because
                ' the folder list follows them; a short block throws and ends in the Catch.
                Dim myPicture() As Byte = ReadBlock(myReader, myReader.ReadInt32)
                ' Cleared first, so a record without a picture, or a skipped one, leaves no image
                ' from an earlier read.
                Bmp = Nothing
                If readBitmap AndAlso myPicture.Length > 0 Then
                    Using myStream As New System.IO.MemoryStream(myPicture)
                        ' Copying into a new Bitmap lets the image outlive the MemoryStream, which
                        ' Image.FromStream needs open for as long as the image is used.
                        Bmp = New Bitmap(Image.FromStream(myStream))
                    End Using
                End If
                ' Replaced rather than appended to, so reading a record twice does not list its
                ' folders twice.
                myFolders = New Collection
                For i = 1 To myReader.ReadInt32
                    Dim myFolder As New DORMELIN_folder
                    myFolder.Path = ReadText(myReader)
                    For j = 1 To myReader.ReadInt32
                        Dim myFile As New DORMELIN_file
                        myFile.FileName = ReadText(myReader)
                        ' Number of bytes this file takes in its cabinet; installPackage reads
                        ' exactly this many, and files follow each other with no offsets stored.
                        myFile.FileLength = myReader.ReadInt64
                        myFile.CabFileNumber = myReader.ReadInt32
                        myFolder.Files.Add(myFile)
                    Next
                    myFolders.Add(myFolder)
                Next
            End Using
        Catch ex As Exception
            ' Any exception lands here (missing file, short file, bad picture); fields read before
            ' the failure keep their new values.
            FailedToRead = True
        End Try
    End Sub

    ''' <summary>
    ''' Writes the record to fileName. With cabinets, the listed files are first read from
    ''' InstallPath\DestDir and packed into cabinets of at most cabinetSize bytes (0: one cabinet)
    ''' beside fileName; a file larger than that gets a cabinet of its own.
    ''' </summary>
    Public Sub savePackage(ByVal fileName As String, ByVal withCabinets As Boolean, ByVal cabinetSize As Long)
        ' The cabinets come before the record because this loop sets each file's FileLength and
        ' CabFileNumber, which the record then stores.
        If withCabinets Then
            Dim myNumber As Integer = 1
            Dim myCabinetLength As Long = 0
            ' Cabinet 001 is created up front, so a package without files still gets one empty
            ' cabinet.
            Dim myCabinet As System.IO.FileStream = System.IO.File.Create(CabinetName(fileName, myNumber))
            Try
                For Each myFolder As DORMELIN_folder In myFolders
                    For Each myFile As DORMELIN_file In myFolder.Files
                        ' Example: InstallPath "C:\build", DestDir "nl2k_v4_ehdl", folder
                        ' "scenery", file "ehdl.bgl" gives
                        ' "C:\build\nl2k_v4_ehdl\scenery\ehdl.bgl"; an empty DestDir or folder
                        ' path drops its part.
                        Dim mySource As String = CombinePath(CombinePath(InstallPath, DestDir), myFolder.Path) & "\" & myFile.FileName
                        myFile.FileLength = New System.IO.FileInfo(mySource).Length
                        ' Example with cabinetSize 100 and files of 60, 30 and 50 bytes: 60 and 30
                        ' share cabinet 1 (90 ≤ 100), while 50 would make 140 and opens cabinet 2.
                        ' The myCabinetLength > 0 test puts an oversized file into a still empty
                        ' cabinet instead of leaving an empty one behind. A cabinetSize of 0 keeps
                        ' everything in 001.
                        If cabinetSize > 0 AndAlso myCabinetLength > 0 AndAlso myCabinetLength + myFile.FileLength > cabinetSize Then
                            myCabinet.Close()
                            myNumber += 1
                            myCabinetLength = 0
                            myCabinet = System.IO.File.Create(CabinetName(fileName, myNumber))
                        End If
                        Using mySourceStream As System.IO.FileStream = System.IO.File.OpenRead(mySource)
                            ' CopyTo appends at the cabinet's current end, so the files lie back
                            ' to back in list order, which is the order installPackage reads them
                            ' in.
                            mySourceStream.CopyTo(myCabinet)
                        End Using
                        myFile.CabFileNumber = myNumber
                        myCabinetLength += myFile.FileLength
                    Next
                Next
            Finally
                ' Closes whichever cabinet is current, also when a missing source file throws; the
                ' exception then propagates and the record below is not written.
                myCabinet.Close()
            End Try
        End If

        ' Without cabinets, FileLength and CabFileNumber are written as they are in memory, for
        ' example from an earlier readPackage; the tests rewrite a record this way after changing
        ' Prerequired or MinInstallerVersion.
        Using myWriter As New System.IO.BinaryWriter(System.IO.File.Create(fileName))
            myWriter.Write(myMarker)
            myWriter.Write(myFormatVersion)
            WriteText(myWriter, Name)
            WriteText(myWriter, Title)
            WriteText(myWriter, Comment)
            myWriter.Write(Required)
            myWriter.Write(CheckSimulators)
            myWriter.Write(IsUpdatePackage)
            WriteText(myWriter, Prerequired)
            WriteText(myWriter, MinInstallerVersion)
            WriteText(myWriter, DestDir)
            WriteText(myWriter, InstallPath)
            myWriter.Write(Hash)
            ' A count, then one entry per simulator; readPackage matches the entries by simulator
            ' value, not by position.
            myWriter.Write(mySimulatorData.Count)
            For Each myData As DORMELIN_scenery_package_simulatordata In mySimulatorData.Values
                myWriter.Write(CInt(myData.Simulator))
                myWriter.Write(myData.SimulatorSupported)
                myWriter.Write(myData.IsActive)
            Next
            If Bmp Is Nothing Then
                ' A length of 0 means no picture; readPackage then reads an empty block and leaves
                ' Bmp Nothing.
                myWriter.Write(0)
            Else
                Using myStream As New System.IO.MemoryStream
                    ' Saved as PNG whatever format the picture came from.
                    Bmp.Save(myStream, System.Drawing.Imaging.ImageFormat.Png)
                    myWriter.Write(CInt(myStream.Length))
                    myWriter.Write(myStream.ToArray)
                End Using
            End If
            myWriter.Write(myFolders.Count)
            For Each myFolder As DORMELIN_folder In myFolders
                WriteText(myWriter, myFolder.Path)
                myWriter.Write(myFolder.Files.Count)
                For Each myFile As DORMELIN_file In myFolder.Files
                    WriteText(myWriter, myFile.FileName)
                    myWriter.Write(myFile.FileLength)
                    myWriter.Write(myFile.CabFileNumber)
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Unpacks every listed file from the cabinets beside fileName to destDir\DestDir\folder\file;
    ''' a %FS%\ folder goes under the ExePath of each given simulator that the package supports.
    ''' Files already there are only replaced when overwrite is set. Stops when ShuttingDown is set.
    ''' </summary>
    Public Sub installPackage(ByVal fileName As String, ByVal destDir As String,
                              ByVal flightSimulators As List(Of DORMELIN_flight_simulator), ByVal overwrite As Boolean)
        ' Total bytes over all folders, used as the base of the progress percentage.
        Dim myTotal As Long = 0
        For Each myFolder As DORMELIN_folder In myFolders
            For Each myFile As DORMELIN_file In myFolder.Files
                myTotal += myFile.FileLength
            Next
        Next
        Dim myDone As Long = 0
        ' Starts at 0, so the first file with a cabinet number of 1 or more opens its cabinet.
        Dim myNumber As Integer = 0
        Dim myCabinet As System.IO.FileStream = Nothing
        ' 65536 bytes, because the bound of a VB array is its last index.
        Dim myBuffer(65535) As Byte
        RaiseEvent ProgressIndication(0)
        Try
            For Each myFolder As DORMELIN_folder In myFolders
                ' All target folders are created before any file, even for a folder with no files.
                ' A %FS%\ folder has one target per supported simulator, and each file's bytes are
                ' read once and written to all of them.
                Dim myTargets As List(Of String) = FolderTargets(myFolder, destDir, flightSimulators)
                For Each myTarget As String In myTargets
                    System.IO.Directory.CreateDirectory(myTarget)
                Next
                For Each myFile As DORMELIN_file In myFolder.Files
                    If ShuttingDown Then Return
                    RaiseEvent ProgressFilename(myFile.FileName)
                    ' The cabinet changes only when the number changes. Because savePackage
                    ' numbers cabinets upward in list order, each cabinet is opened once and read
                    ' straight through without seeking.
                    If myFile.CabFileNumber <> myNumber Then
                        If myCabinet IsNot Nothing Then myCabinet.Close()
                        myCabinet = Nothing
                        myNumber = myFile.CabFileNumber
                        If Not System.IO.File.Exists(CabinetName(fileName, myNumber)) Then
                            RaiseEvent ShowError("Unable to install """ & Name & """: cabinet file " &
                                                 CabinetName(fileName, myNumber) & " is missing.")
                            Return
                        End If
                        myCabinet = System.IO.File.OpenRead(CabinetName(fileName, myNumber))
                    End If

                    Dim myOutputs As New List(Of System.IO.FileStream)
                    Try
                        For Each myTarget As String In myTargets
                            Dim myPath As String = myTarget & "\" & myFile.FileName
                            ' A file skipped here still has its bytes read below with no outputs,
                            ' which moves the cabinet to the start of the next file.
                            If overwrite OrElse Not System.IO.File.Exists(myPath) Then
                                myOutputs.Add(System.IO.File.Create(myPath))
                            End If
                        Next
                        Dim myLeft As Long = myFile.FileLength
                        While myLeft > 0
                            ' Math.Min keeps the count at or under the buffer length, so the CInt
                            ' cannot overflow.
                            Dim myCount As Integer = myCabinet.Read(myBuffer, 0, CInt(Math.Min(myLeft, myBuffer.Length)))
                            ' A read of 0 means the cabinet ended before FileLength bytes were
                            ' read; the partial outputs are still closed by the Finally below.
                            If myCount = 0 Then
                                RaiseEvent ShowError("Unable to install """ & Name & """: cabinet file " &
                                                     CabinetName(fileName, myNumber) & " is shorter than its list says.")
                                Return
                            End If
                            For Each myOutput As System.IO.FileStream In myOutputs
                                myOutput.Write(myBuffer, 0, myCount)
                            Next
                            myLeft -= myCount
                        End While
                    Finally
                        For Each myOutput As System.IO.FileStream In myOutputs
                            myOutput.Close()
                        Next
                    End Try
                    myDone += myFile.FileLength
                    ' Example: 1500 of 3000 bytes done gives 1500 * 100 \ 3000 = 50; a package
                    ' with 0 bytes in total reports 100 and does not divide by zero.
                    RaiseEvent ProgressIndication(If(myTotal = 0, 100, CInt(myDone * 100 \ myTotal)))
                Next
            Next
        Finally
            ' Also runs on the early Returns, so no cabinet is left open.
            If myCabinet IsNot Nothing Then myCabinet.Close()
        End Try
        RaiseEvent ProgressIndication(100)
    End Sub

    ''' <summary>
    ''' Deletes the installed files that the record lists, then the record file itself.
    ''' </summary>
    Public Sub uninstallPackage(ByVal flightSimulators As List(Of DORMELIN_flight_simulator))
        For Each myFolder As DORMELIN_folder In myFolders
            ' Targets are resolved against InstallPath, the root recorded at install; %FS%\
            ' folders use the ExePath of the given simulators. Only the listed files are deleted
            ' here, and the folders stay.
            For Each myTarget As String In FolderTargets(myFolder, InstallPath, flightSimulators)
                For Each myFile As DORMELIN_file In myFolder.Files
                    If System.IO.File.Exists(myTarget & "\" & myFile.FileName) Then
                        System.IO.File.Delete(myTarget & "\" & myFile.FileName)
                    End If
                Next
            Next
        Next
        ' The record file is deleted last; FileName is the path readPackage set.
        If System.IO.File.Exists(FileName) Then
            System.IO.File.Delete(FileName)
        End If
    End Sub

    Private Function FolderTargets(ByVal folder As DORMELIN_folder, ByVal destDir As String,
                                   ByVal flightSimulators As List(Of DORMELIN_flight_simulator)) As List(Of String)
        Dim myTargets As New List(Of String)
        ' The "%FS%\" prefix is 5 characters long: "%FS%\effects" with ExePath "C:\FSX\" gives
        ' "C:\FSX\effects". When no given simulator is supported the list stays empty, and the
        ' folder's files are then read but not written.
        If folder.Path.StartsWith("%FS%\") Then
            For Each myFs As DORMELIN_flight_simulator In flightSimulators
                If SimulatorData(myFs.SimulatorType).SimulatorSupported Then
                    myTargets.Add(myFs.ExePath.TrimEnd("\"c) & "\" & folder.Path.Substring(5))
                End If
            Next
        Else
            ' Me.DestDir is the package's relative folder; destDir is the root given by the
            ' caller.
            myTargets.Add(CombinePath(CombinePath(destDir, Me.DestDir), folder.Path))
        End If
        Return myTargets
    End Function

    ''' <summary>
    ''' In VB, Nothing = "" is True, so a Nothing subPath also returns path unchanged; ("C:\a", "b")
    ''' gives "C:\a\b".
    ''' </summary>
    Private Shared Function CombinePath(ByVal path As String, ByVal subPath As String) As String
        If subPath = "" Then Return path
        Return path & "\" & subPath
    End Function

    ''' <summary>
    ''' The cabinets of "x.nl2" are "x.001.cab", "x.002.cab" and so on.
    ''' </summary>
    Private Shared Function CabinetName(ByVal fileName As String, ByVal number As Integer) As String
        ' ChangeExtension replaces ".nl2": number 12 turns "x.nl2" into "x.012.cab", and numbers
        ' above 999 get more digits.
        Return System.IO.Path.ChangeExtension(fileName, number.ToString("000") & ".cab")
    End Function

    ''' <summary>
    ''' A flag before each string keeps Nothing apart from "".
    ''' </summary>
    Private Shared Sub WriteText(ByVal writer As System.IO.BinaryWriter, ByVal text As String)
        ' A Boolean flag, then BinaryWriter's length-prefixed string only when the text is not
        ' Nothing.
        writer.Write(text IsNot Nothing)
        If text IsNot Nothing Then writer.Write(text)
    End Sub

    Private Shared Function ReadText(ByVal reader As System.IO.BinaryReader) As String
        ' Must read exactly what WriteText wrote, flag first.
        If reader.ReadBoolean Then Return reader.ReadString
        Return Nothing
    End Function

    Private Shared Function ReadBlock(ByVal reader As System.IO.BinaryReader, ByVal length As Integer) As Byte()
        Dim myBytes() As Byte = reader.ReadBytes(length)
        ' ReadBytes gives fewer bytes at the end of the stream instead of throwing; this turns a
        ' cut block into an exception for readPackage's Catch.
        If myBytes.Length < length Then Throw New System.IO.EndOfStreamException
        Return myBytes
    End Function
End Class
