' Installer logic for a CAD add-on. It reads the registry to identify which CAD release is
' installed and locates that release's executable. It then creates the install folder, copies the
' add-on files and a menu file into it, and writes an ACAD.LSP startup script. VersionIx is shared
' state: Find_ACAD_Version sets it, and Get_Executable_Name and Copy_Info read it, so it must run
' first. InstallDir is also shared, and Copy_Info ends by calling Create_LISP. Every routine
' catches its own exceptions and shows the message in a box instead of rethrowing.
Option Strict Off
Option Explicit On
Module MainPgm
	
	Public Const MAX_PATH As Short = 260
	
	Public Structure DriveRec
		''' <summary>
		''' Fixed three-character field, enough for a drive root such as "C:\".
		''' </summary>
		<VBFixedString(3),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray,sizeconst:=3)> Dim DriveName() As Char
		Dim DriveType As String
	End Structure
	
	''' <summary>
	''' ANSI registry API declarations that take raw integer handles; RegQueryValue reads a key's
	''' default (unnamed) value.
	''' </summary>
	Public Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
	Public Declare Function RegQueryValue Lib "advapi32.dll" Alias "RegQueryValueA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal lpValue As String, ByRef lpcbValue As Integer) As Integer
	Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
	
	Public Structure SECURITY_ATTRIBUTES
		Dim nLength As Integer
		Dim lpSecurityDescriptor As Integer
		Dim bInheritHandle As Integer
	End Structure
	
	Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
	Public Const HKEY_CURRENT_USER As Integer = &H80000001
	Public Const SYNCHRONIZE As Integer = &H100000
	Public Const STANDARD_RIGHTS_READ As Integer = &H20000
	Public Const KEY_QUERY_VALUE As Short = &H1s
	Public Const KEY_ENUMERATE_SUB_KEYS As Short = &H8s
	Public Const KEY_NOTIFY As Short = &H10s
	''' <summary>
	''' Combines 1, 8, &amp;H10 and &amp;H20000 into &amp;H20019.
	''' </summary>
	Public Const KEY_READ As Integer = KEY_QUERY_VALUE Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY Or STANDARD_RIGHTS_READ
	Public Const KEY_ALL_ACCESS As Short = &H3Fs
	
	''' <summary>
	''' The default value of this App Paths key holds the full path of the CAD executable;
	''' Get_Executable_Name reads it for the older releases.
	''' </summary>
	Public Const ACADPath As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\acad.exe"
	Public Const ShortCutPath As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders"
	''' <summary>
	''' Appended directly to the application directory, so the source folder is
	''' &lt;appdir&gt;\LOCAL\.
	''' </summary>
	Public Const SOURCEDIR As String = "\LOCAL\"
	Public Const REG_SZ As Integer = 1
	Public VersionIx As Short
	Public ACADVersion As String
	Public CDROM As String
	Public InstallDir As String
	Public DriveArray() As DriveRec
	Public ExecName As String
	Public CancelButton As Boolean
	
	Public Sub Find_ACAD_Version()
		Dim regKey As Microsoft.Win32.RegistryKey
		Dim Version As String
		
		Try
			regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Autodesk\\Autocad", False)
			' Takes only the first subkey name as the version string; if the key is missing,
			' regKey is Nothing and the resulting exception ends in the message box.
			Version = regKey.GetSubKeyNames()(0)
			regKey.Close()

			' A version string with no matching case leaves ACADVersion and VersionIx at their
			' previous values.
			Select Case Version
				Case "13.04.00"
					ACADVersion = "AutoCAD 13"
					VersionIx = 1
				Case "R14.0"
					ACADVersion = "AutoCAD 14"
					VersionIx = 2
				Case "R15.0"
					ACADVersion = "AutoCAD 15"
					VersionIx = 3
				Case "R15.1"
					ACADVersion = "AutoCAD 16"
					VersionIx = 4
				Case "R15.6"
					ACADVersion = "AutoCAD 17"
					VersionIx = 5
				Case "R16.0"
					ACADVersion = "AutoCAD 18"
					VersionIx = 6
				Case "R16.1"
					ACADVersion = "AutoCAD 19"
					VersionIx = 7
				Case "R16.2"
					ACADVersion = "AutoCAD 20"
					VersionIx = 8
				Case "R17.0"
					ACADVersion = "AutoCAD 21"
					VersionIx = 9
				Case "R17.1"
					ACADVersion = "AutoCAD 22"
					VersionIx = 10
				Case "R17.2"
					ACADVersion = "AutoCAD 23"
					VersionIx = 11
				Case "R18.0"
					ACADVersion = "AutoCAD 24"
					VersionIx = 12
				Case "R18.1"
					ACADVersion = "AutoCAD 25"
					VersionIx = 13
			End Select

			' VersionIx doubles as the combo box index, so the list order must follow the
			' numbering above.
			Instlfrm.cmbVersion.SelectedIndex = VersionIx
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Err.Clear()
		End Try
	End Sub
	
	Public Function Find_File(ByRef Path As String) As Boolean

		Try
			Dim filename As String = ""
			filename = Dir(Path, Microsoft.VisualBasic.FileAttribute.Normal)
			' Dir returns an empty string when nothing matches; if an exception is caught, the
			' function returns its default, False.
			Find_File = (Not (filename = ""))
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Err.Clear()
		End Try
	End Function
	
	Public Sub Get_Executable_Name()
		Dim tmpStr As String
		Dim Cnt, RetVal, lphKey As Integer
		Dim lpSubKey As String = ""
		Dim strbuff As String
		Dim charbuff As Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString
		Dim Pos As Short

		Try
			charbuff = New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(1)

			' Only indexes 1 to 5 query the registry; 6 to 13 use fixed install paths, and 0 or
			' any unknown index yields an empty name.
			Select Case VersionIx
				Case 0
					ExecName = ""
				Case 1, 2, 3, 4, 5
					strbuff = Space(100)
					Cnt = 100
					' On failure, RetVal is nonzero and the handle is not used for the query.
					RetVal = RegOpenKeyEx(HKEY_LOCAL_MACHINE, ACADPath, 0, KEY_ALL_ACCESS, lphKey)

					If (RetVal <> 0) Then
						ExecName = ""
					Else
						' lpSubKey is empty, so the query reads the default value of the
						' App Paths key itself into the 100-character buffer.
						RetVal = RegQueryValue(lphKey, lpSubKey, strbuff, Cnt)
						' The path is cut at the first dot plus three characters. For
						' "C:\ACAD\ACAD.EXE", the dot is at position 13, so Left takes 16
						' characters and drops the buffer's trailing padding. If no dot appears in
						' the first 50 characters, ExecName keeps its earlier value.
						For Pos = 1 To 50
							charbuff.Value = Mid(strbuff, Pos, 1)
							If charbuff.Value = "." Then
								ExecName = Left(strbuff, Pos + 3)
								Exit For
							End If
						Next Pos
					End If

					RegCloseKey(lphKey)
				Case 6
					ExecName = "C:\Program Files\AutoCAD 2004\acad.exe"
				Case 7
					ExecName = "C:\Program Files\AutoCAD 2005\acad.exe"
				Case 8
					ExecName = "C:\Program Files\AutoCAD 2006\acad.exe"
				Case 9
					ExecName = "C:\Program Files\AutoCAD 2007\acad.exe"
				Case 10
					ExecName = "C:\Program Files\AutoCAD 2008\acad.exe"
				Case 11
					ExecName = "C:\Program Files\AutoCAD 2009\acad.exe"
				Case 12
					ExecName = "C:\Program Files\AutoCAD 2010\acad.exe"
				Case 13
					ExecName = "C:\Program Files\AutoCAD 2011\acad.exe"
				Case Else
					ExecName = ""
			End Select

			Dim fnd As Boolean

			' The existence check makes a hard-coded path count only when the file is really
			' present.
			If (ExecName = "") Then
				fnd = False
			Else
				fnd = Find_File(ExecName)
			End If

			If (Not fnd) Then
				MsgBox("Error! Cannot detect AutoCad Executable!")
				Instlfrm.txtExecName.Text = ""
			Else
				Instlfrm.txtExecName.Text = ExecName
			End If
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Err.Clear()
		End Try
	End Sub
	
	''' <summary>
	''' InstallDir must end in a backslash, because "CABDATA" is appended directly: "C:\CS\" gives
	''' "C:\CS\CABDATA". This parameter shadows the module field of the same name.
	''' </summary>
	Public Sub Create_Install_Path(ByRef InstallDir As String)
		Dim pth
		
		Try
			pth = CurDir("C")
			If Not System.IO.Directory.Exists(InstallDir) Then
				System.IO.Directory.CreateDirectory(InstallDir)
			End If
			
			If Not System.IO.Directory.Exists(InstallDir & "CABDATA") Then
				System.IO.Directory.CreateDirectory(InstallDir & "CABDATA")
			End If
			
			' Changes the process's current directory, which affects any later relative paths.
			ChDir(InstallDir & "CABDATA")
			
			Progress.Copylbl.Text = "Deleting old data."
			Progress.Copylbl.Refresh()
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Err.Clear()
		End Try
	End Sub
	
	Public Sub Copy_Info()
		Dim SrcFilename As String = ""
		Dim SubDir As String = ""
		Dim lnkret As String = ""
		Dim SrcSz As Integer
		Dim CopyFiles() As String
		Dim Cnt As Short
		Dim DestFiles As String
		Dim DestDir As Boolean
		Dim SrcExist As Boolean
		Dim ProgressForm As Progress
		Dim icnt, SumLen As Integer

		Try
			DestDir = False
			SrcExist = False
			SumLen = 0
			ProgressForm = New Progress
			ProgressForm.Show()
			' True while copying is in progress, and set to False once every copy succeeds, which
			' lets the shared button act as either CANCEL or OK.
			CancelButton = True

			ProgressForm.cmdOK.Text = "CANCEL"
			ProgressForm.cmdOK.Visible = True
			Cnt = 0
			SrcFilename = Dir(My.Application.Info.DirectoryPath & SOURCEDIR, Microsoft.VisualBasic.FileAttribute.Normal)

			ProgressForm.Cursor = Cursors.WaitCursor
			icnt = 0
			SrcFilename = Dir(My.Application.Info.DirectoryPath & SOURCEDIR, Microsoft.VisualBasic.FileAttribute.Normal)
			' Dir() with no argument continues the enumeration started with the path. DoEvents
			' keeps the progress window responsive between copies. CopyFiles is filled from index
			' 1, and icnt accumulates the total bytes copied.
			Do While SrcFilename <> ""
				Application.DoEvents()
				Cnt = Cnt + 1
				ReDim Preserve CopyFiles(Cnt)
				CopyFiles(Cnt) = SrcFilename
				ProgressForm.Copylbl.Text = "Copying file: " & InstallDir & SrcFilename

				FileCopy(My.Application.Info.DirectoryPath & SOURCEDIR & CopyFiles(Cnt), InstallDir & CopyFiles(Cnt))
				icnt = FileLen((My.Application.Info.DirectoryPath & SOURCEDIR) & SrcFilename) + icnt
				SrcFilename = Dir()
			Loop

			' Index 3 and above receive the newer menu source; both sources are installed under
			' the same name, CS.MNU.
			If VersionIx > 2 Then
				FileCopy(My.Application.Info.DirectoryPath & "\MENU\CS15.MNU", InstallDir & "CS.MNU")
			Else
				FileCopy(My.Application.Info.DirectoryPath & "\MENU\CS13.MNU", InstallDir & "CS.MNU")
			End If

			' Deleting CS.MNR is skipped when no such file exists, because Kill would throw on a
			' missing file.
			If VersionIx >= 6 Then
				' try to delete CS.MNR so MNR is recreated
				SrcFilename = Dir(InstallDir & "CS.MNR", Microsoft.VisualBasic.FileAttribute.Normal)
				If SrcFilename <> "" Then
					Kill(InstallDir & "CS.MNR")
				End If
			End If

			FileCopy(My.Application.Info.DirectoryPath & "\Uninstal.exe", InstallDir & "Uninstall.exe")

			ProgressForm.Cursor = Cursors.Default
			ProgressForm.Copylbl.Text = "Installation has completed successfully.                  Click 'OK' to exit."
			CancelButton = False
			ProgressForm.cmdOK.Text = "OK"

			' Runs last because Create_LISP rewrites the shared InstallDir with doubled
			' backslashes, and the copies above need the single-backslash form.
			Create_LISP()
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Err.Clear()
		End Try
	End Sub

	Public Sub Create_LISP()
		Dim fl, en As String

		Try
			' The writer is opened before InstallDir is altered, so the file lands at the real
			' path.
			Dim OFile As New IO.StreamWriter(InstallDir & "ACAD.LSP")
			fl = My.Application.Info.DirectoryPath

			If Right(fl, 1) <> "\" Then
				fl = fl + "\"
			End If
			'Double the back-slashes(a back-slash in VB is '\', but in LISP is '\\')
			fl = fl.Replace("\", "\\")
			' This changes the module-level field itself. For example, "C:\CS\" becomes "C:\\CS\\"
			' for every later reader.
			InstallDir = InstallDir.Replace("\", "\\")

			OFile.WriteLine("(setvar " & Chr(34) & "cmdecho" & Chr(34) & " 0)")
			' S::STARTUP runs when a drawing opens. It sets the two path variables, loads filedirs
			' and csload from the application's lisp folder, and then calls csload.
			OFile.WriteLine("(DEFUN S::STARTUP ()")
			OFile.WriteLine(";;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;")
			OFile.WriteLine(";; REQUIRED FOR ALNOLIO DRAWING PROGRAM             ;;")
			OFile.WriteLine(";;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;")
			OFile.WriteLine("(setq cs-path " & Chr(34) & fl & Chr(34) & ")")
			OFile.WriteLine("(setq cs-local " & Chr(34) & InstallDir & Chr(34) & ")")
			OFile.WriteLine("(load (strcat cs-path " & Chr(34) & "lisp\\filedirs" & Chr(34) & "))")
			OFile.WriteLine("(load (strcat cs-path " & Chr(34) & "lisp\\csload" & Chr(34) & "))")
			OFile.WriteLine("(csload)")
			OFile.WriteLine(";;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;")
			OFile.WriteLine("(princ)")
			OFile.WriteLine(")")
			OFile.Close()
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Err.Clear()
		End Try
	End Sub
End Module
