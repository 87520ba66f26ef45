' Helpers for a converter that drives Microsoft Access through the automation object in
' pAccessApp, which must be assigned before any routine here that reads it runs. Most routines are
' standalone text parsers or sanitizers. The parsers cut file names, DoCmd methods, quoted object
' names, table names and PARAMETERS names out of strings; the sanitizers turn control codes and
' characters not allowed in names into spaces, underscores or x. The IsSample* functions compare
' the open database's file name and each object's creation date against fixed lists. CreateNewForm
' and CreateNewFormInTab rebuild a page-broken form as several forms or as tab pages, the report
' helpers count sections and grouping levels and fill parrGroupNames, and GetSQLRecordsetInfo
' fills parrRecordsets. Many routines show errors in a message box and resume at the next
' statement instead of stopping.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Module modObjectConverter

	' Object Converter
	' Module:	modObjectConverter

	' Description:	Contains the various functions and procedures for the
	'				Utilities module of the Object Converter.

	' Created:		1/97

	Public parrGroupNames() As String
	''' <summary>
	''' Filled by GetSQLRecordsetInfo with one table name per slot from index 0; the array is kept
	''' longer than the names stored, and its upper bound minus one is the name count.
	''' </summary>
	Public parrRecordsets() As String

	' Make the Access application object global so I only need to create
	' it once in this app.

	Public pAccessApp As Microsoft.Office.Interop.Access.Application

	' Used as Form and Report resource names
	Public pstrCnvFrm As String ' "Converted_Form_"
	Public pstrCnvQry As String ' "Converted_Query_"
	Public pstrCnvMod As String ' "Converted_Module_"

	Public Declare Function GetForegroundWindow Lib "User32" () As Integer


	Public Const VK_CRSEL = &HF7 'CRSEL key
	Public Const WM_CLOSE = &H10
	Public Const WM_KEYDOWN = &H100
	Public Const WM_QUIT = &H12

	Public pstrAccDbName As String

	Public pstrPrevDbSelected As String

	Public pblnCustCtl As Boolean
	Public pblnToolbarExit As Boolean
	Public pblnShowMessage As Boolean

	Public Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

	' ShowWindow api constants
	Public Const SW_SHOWNORMAL As Short = 1
	Public Const SW_SHOWMINIMIZED As Short = 2
	Public Const SW_SHOWMAXIMIZED As Short = 3
	Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" (ByRef lpVersionInformation As OSVERSIONINFO) As Integer
	Declare Sub keybd_event Lib "User32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
	Declare Function SetKeyboardState Lib "User32" (ByRef lppbKeyState As Byte) As Integer
	Declare Function GetKeyboardState Lib "User32" (ByRef pbKeyState As Byte) As Integer

	Public Const APP_NAME = "Access to Visual Basic .NET Object Converter (Eval)"

	''' <summary>
	''' Upper limit, in twips, for the summed heights of a new form's five sections; CreateNewForm
	''' and CreateNewFormInTab shorten only the detail section (Section 0) to keep the total at or
	''' below it.
	''' </summary>
	Public Const MAX_VB_FORM_HEIGHT As Short = 11520
	Public Const RPT_CLIENT_WIDTH As Short = 15360
	Public Const BIF_RETURNONLYFSDIRS As Short = 1
	Public Const BIF_DONTGOBELOWDOMAIN As Short = 2
	Public Const MAX_PATH As Short = 260
	''' <summary>
	''' Page width in twips that GetReportMargin centres a report within; RPT_PRN_WIDTH is the width
	''' assumed for a report at least this wide.
	''' </summary>
	Public Const DEF_RPT_WIDTH As Short = 12240
	Public Const RPT_PRN_WIDTH As Short = 11520

	Public Const WS_MINIMIZE = &H20000000
	Public Const WM_SYSCOMMAND = &H112
	Public Const VK_LSHIFT = &HA0
	Public Const VK_RSHIFT = &HA1
	Public Const KEYEVENTF_KEYUP = &H2
	Public Const INPUT_KEYBOARD = 1
	Public Const KEYEVENTF_EXTENDEDKEY As UInteger = 1
	Public Const KEYEVENTF_UNICODE As UInteger = 4
	Public Const KEYEVENTF_SCANCODE As UInteger = 8

	Public Structure BrowseInfo
		Dim hWndOwner As Integer
		Dim pIDLRoot As Integer
		Dim pszDisplayName As Integer
		Dim lpszTitle As Integer
		Dim ulFlags As Integer
		Dim lpfnCallback As Integer
		Dim lParam As Integer
		Dim iImage As Integer
	End Structure

	''' <summary>
	''' The Win32 GetVersionEx call expects dwOSVersionInfoSize to hold the structure's byte size
	''' before it is called; szCSDVersion is marshalled as an inline array of 128 characters.
	''' </summary>
	Public Structure OSVERSIONINFO
		Dim dwOSVersionInfoSize As Integer
		Dim dwMajorVersion As Integer
		Dim dwMinorVersion As Integer
		Dim dwBuildNumber As Integer
		Dim dwPlatformId As Integer
		<VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)> Public szCSDVersion() As Char
	End Structure

	Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
	Public Declare Function WinExec Lib "kernel32" Alias "WinExec" (ByVal lpCmdLine As String, ByVal nCmdShow As Integer) As Integer
	Public Declare Function ShellAbout Lib "shell32.dll" Alias "ShellAboutA" (ByVal hWnd As Integer, ByVal szApp As String, ByVal szOtherStuff As String, ByVal hIcon As Integer) As Integer
	Public Declare Function FindExecutable Lib "shell32.dll" Alias "FindExecutableA" (ByVal lpFile As String, ByVal lpDirectory As String, ByVal lpResult As String) As Integer
	''' <summary>
	''' pInputs is passed by reference as the first element and cbSize must be the marshalled byte
	''' size of one INPUT structure.
	''' </summary>
	Public Declare Function SendInput Lib "user32.dll" (ByVal cInputs As Integer, ByRef pInputs As INPUT, ByVal cbSize As Integer) As Integer
	Public Declare Function CloseWindow Lib "User32" (ByVal hWnd As Integer) As Integer
	Public Declare Function GetWindowText Lib "User32" Alias "GetWindowTextA" (ByVal hWnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer

	Private Const SW_SHOW As Short = 5
	Const VALROREL_URL As String = "http://www.miretro.example"


	''' <summary>
	''' Same bit values as the KEYEVENTF_* constants above, so either can be used for the dwFlags of
	''' KEYBDINPUT or keybd_event.
	''' </summary>
	Public Enum KEYEVENTF
		EXTENDEDKEY = 1
		KEYUP = 2
		UNICODE = 4
		SCANCODE = 8
	End Enum

	Public Structure KEYBDINPUT
		Dim wVk As Short
		Dim wScan As Short
		Dim dwFlags As Integer
		Dim time As Integer
		Dim dwExtraInfo As IntPtr
	End Structure

	Public Structure HARDWAREINPUT
		Dim uMsg As Integer
		Dim wParamL As Short
		Dim wParamH As Short
	End Structure

	Public Structure MOUSEINPUT
		Dim dx As Integer
		Dim dy As Integer
		Dim mouseData As Integer
		Dim dwFlags As Integer
		Dim time As Integer
		Dim dwExtraInfo As IntPtr
	End Structure

	Public Structure MOUSEKEYBDHARDWAREINPUT
		Dim mi As MOUSEINPUT
		Dim ki As KEYBDINPUT
		Dim hi As HARDWAREINPUT
	End Structure

	''' <summary>
	''' dwType tells the system which member of mkhi to read; INPUT_KEYBOARD (1) selects ki.
	''' </summary>
	Public Structure INPUT
		Dim dwType As Integer
		Dim mkhi As MOUSEKEYBDHARDWAREINPUT
	End Structure

	''' <summary>
	''' Returns True when a top-level window of class OMain exists, after sending it message
	''' &amp;H412; the result of SendMessage is not checked, so finding the window alone decides the
	''' answer.
	''' </summary>
	Public Function AccessActive() As Boolean

		Dim lngAccessHwnd As Integer
		Dim blnFlag As Boolean

		blnFlag = False
		lngAccessHwnd = FindWindow("OMain", 0)
		If lngAccessHwnd <> 0 Then
			SendMessage(lngAccessHwnd, &H412, 0, 0)
			blnFlag = True
		End If

		AccessActive = blnFlag

	End Function

	''' <summary>
	''' Asks for confirmation first. On Yes it passes any OMain window handle to DestroyWindow,
	''' closes the two converter forms and quits the instance held in pAccessApp. Quit is called
	''' without a Nothing check, so pAccessApp must be assigned.
	''' </summary>
	Public Sub ExitObjectConverter()

		Dim lngHwnd As Long
		Dim aci As Microsoft.Office.Interop.Access.Application

		lngHwnd = 0

		If MsgBox("Exit Object Converter?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, APP_NAME) = MsgBoxResult.Yes Then
			' User chose Yes

			aci = pAccessApp
			If AccessActive() Then
				' Close the instance of the Access application if one is running
				' Neat and clean like...

				lngHwnd = FindWindow("OMain", 0)

				lngHwnd = DestroyWindow(lngHwnd)

			End If
			My.Forms.frmObjectConverterStartup.Close()
			My.Forms.frmObjectConverter.Close()
			' acQuitSaveAll saves every open Access object without prompting before the instance
			' exits; the local reference is then released.
			aci.Application.Quit(Microsoft.Office.Interop.Access.AcQuitOption.acQuitSaveAll)
			aci = Nothing
		End If

	End Sub

	Public Function GetFileFromPath(ByRef strDir As String) As String

		' Parses passed string (Directory\Filename) to return filename only

		Dim intCharPos As Short
		Dim intSlash As Short
		Dim intNumChars As Short

		intCharPos = 0
		intSlash = 0

		If Len(strDir) Then
			intNumChars = Len(strDir)
			' InStr from position n finds a backslash (or slash) at or after n, so scanning down from the end
			' stops at the last one. "c:\Data\F.TXT" gives 8 and the result "F.TXT". With no
			' separator intSlash stays 0 and the whole string is returned; an empty string returns
			' empty.
			For intCharPos = intNumChars To 1 Step -1
				If InStr(intCharPos, strDir, "\") Or InStr(intCharPos, strDir, "/") Then
					intSlash = intCharPos
					Exit For
				End If
			Next intCharPos
		End If

		GetFileFromPath = Mid(strDir, intSlash + 1)

	End Function

	''' <summary>
	''' Fills a 145-character buffer through the Win32 call, keeps only as many characters as the
	''' call reports, and makes sure the result ends in a backslash so a file name can be appended
	''' directly.
	''' </summary>
	Public Function GetWindowsSysDir() As String

		' Purpose : Returns the Windows System Directory on the current machine.

		On Error GoTo PROC_ERR

		Dim lRet As Integer
		Dim strBuffer As String

		strBuffer = New String(Chr(0), 145)
		lRet = GetSystemDirectory(strBuffer, 145)

		' GetSystemDirectory returns 0 on failure, which empties the buffer here, and the function
		' then returns a lone backslash.
		strBuffer = Microsoft.VisualBasic.Left(strBuffer, lRet)

		If Microsoft.VisualBasic.Right(strBuffer, 1) <> "\" Then
			GetWindowsSysDir = strBuffer & "\"
		Else
			GetWindowsSysDir = strBuffer
		End If

PROC_EXIT:
		Exit Function

PROC_ERR:
		MsgBox("GetWindowsSysDir()" & Str(Err.Number) & ", " & ErrorToString(Err.Number), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, APP_NAME)
		GoTo PROC_EXIT

	End Function

	''' <summary>
	''' Replaces control codes 0 to 31 with spaces, so the length never changes; A, tab, B becomes A
	''' B. The argument is ByRef, so the caller's variable is rewritten as well.
	''' </summary>
	Public Function ChkNonPrintChars(ByRef strToCheck As String) As String

		' Parses passed string looking for non-printing characters
		' and removes them.

		Dim intFoundPos As Short
		Dim intChrPos As Short
		Dim intAsciiCode As Short

		' Each outer pass fixes at most one character, the first occurrence of the lowest code
		' present, because Exit For leaves only the inner loop; Len passes suffice since each
		' flagged character needs one pass.
		For intChrPos = 1 To Len(strToCheck)
			For intAsciiCode = 0 To 31
				intFoundPos = InStr(strToCheck, Chr(intAsciiCode), CompareMethod.Binary)
				If intFoundPos > 0 Then
					Mid(strToCheck, intFoundPos, 1) = " "
					Exit For
				End If
			Next intAsciiCode
		Next intChrPos

		ChkNonPrintChars = strToCheck

	End Function

	''' <summary>
	''' Like ChkNonPrintChars, but codes 127 to 144 and 147 to 159 are also turned into spaces,
	''' while 145, 146 and everything from 160 up are kept; the ByRef argument is rewritten too.
	''' </summary>
	Public Function ChkNonPrintChr(ByRef strToCheck As String) As String

		' Parses passed string looking for non-printing characters
		' and removes them.

		Dim intFoundPos As Short
		Dim intChrPos As Short
		Dim intAsciiCode As Short

		For intChrPos = 1 To Len(strToCheck)
			For intAsciiCode = 0 To 255
				If intAsciiCode < 32 Or (intAsciiCode > 126 And intAsciiCode < 145) Or (intAsciiCode > 146 And intAsciiCode < 160) Then
					intFoundPos = InStr(strToCheck, Chr(intAsciiCode), CompareMethod.Binary)
					If intFoundPos > 0 Then
						Mid(strToCheck, intFoundPos, 1) = " "
						Exit For
					End If
				End If
			Next intAsciiCode
		Next intChrPos

		ChkNonPrintChr = strToCheck

	End Function

	Public Function GetDirPath(ByRef strDirPath As String) As String

		' Purpose : Returns the directory path from the passed string to
		'			a supplied filename eg. looks at the string: c:\Data\Filename.TXT
		'			and returns c:\Data\ back to the calling procedure

		Dim intCharPos As Short

		' The scan stops on the last backslash or slash, and Left keeps it: c:\Data\F.TXT stops at
		' 8 and gives c:\Data\. With no separator the loop runs out with the position at 0 and an
		' empty string is returned, as it is for empty input.
		For intCharPos = Len(strDirPath) To 1 Step -1
			If InStr(intCharPos, strDirPath, "\") Or InStr(intCharPos, strDirPath, "/") Then
				Exit For
			End If
		Next intCharPos

		GetDirPath = Microsoft.VisualBasic.Left(strDirPath, intCharPos)

	End Function

	Public Function GetFileNameFromPath(ByRef strDirPath As String) As String

		' Purpose : Returns the filename from the passed string to
		'			a supplied filename eg. looks at the string: c:\Data\Filename.TXT
		'			and returns Filename.TXT back to the calling procedure

		Dim intCharPos As Short

		For intCharPos = Len(strDirPath) To 1 Step -1
			If InStr(intCharPos, strDirPath, "\") Or InStr(intCharPos, strDirPath, "/") Then
				Exit For
			End If
		Next intCharPos

		' Same scan as GetDirPath, keeping the text after the last separator; with no separator
		' the position is 0 and the whole string comes back, so both c:\Data\F.TXT and F.TXT give
		' F.TXT.
		GetFileNameFromPath = Mid(strDirPath, intCharPos + 1)

	End Function

	''' <summary>
	''' Looks only at the Windows Forms currently open in this application through
	''' My.Application.OpenForms, not at Access forms, and stops at the first form whose Name equals
	''' the argument.
	''' </summary>
	Public Function IsLoaded(ByRef strFormName As String) As Boolean

		' Returns True if the passed Form is open in the current MDB.
		' Returns False if the passed Form is NOT open.

		Dim sngCounter As Short
		Dim blnFlag As Boolean

		blnFlag = False

		For sngCounter = 0 To My.Application.OpenForms.Count - 1
			If My.Application.OpenForms.Item(sngCounter).Name = strFormName Then
				blnFlag = True
				Exit For
			End If
		Next

		IsLoaded = blnFlag

	End Function

	''' <summary>
	''' Walks pAccessApp.Reports, which in Access holds only reports that are open, so a report that
	''' exists but is closed gives False.
	''' </summary>
	Public Function IsLoadedReport(ByRef strReportName As String) As Boolean

		' Returns True if the passed Report is open in the current MDB.
		' Returns False if the passed Report is NOT open.

		Dim sngCounter As Short
		Dim blnFlag As Boolean

		blnFlag = False

		For sngCounter = 0 To pAccessApp.Reports.Count - 1
			If pAccessApp.Reports(sngCounter).Name = strReportName Then
				blnFlag = True
				Exit For
			End If
		Next

		IsLoadedReport = blnFlag

	End Function

	''' <summary>
	''' Returns the word after DoCmd. up to the first space. For DoCmd.OpenForm "Main", DoCmd. is at
	''' 1, so the method starts after position 6, and the space at 15 gives Mid(s, 7, 8) = OpenForm.
	''' Text without DoCmd. returns an empty string.
	''' </summary>
	Public Function ExtractDoCmdMethod(ByRef strDoCmd As String) As String

		' Returns the DoCmd method from the DoCmd.<method>

		Dim intCharPos As Short
		Dim intNxtSpcCharPos As Short
		Dim intStartMethodCharPos As Short
		Dim strMthd As String

		intCharPos = 0
		intNxtSpcCharPos = 0
		intStartMethodCharPos = 0
		strMthd = ""

		Err.Clear()

		On Error GoTo PROC_ERR

		intCharPos = InStr(strDoCmd, "DoCmd.")
		If intCharPos > 0 Then
			intStartMethodCharPos = intCharPos + 5
			intNxtSpcCharPos = InStr(strDoCmd, " ")
			' When the first space in the whole string comes before the method, as with indented
			' source, or when there is no space at all because InStr returns 0, the input is
			' returned unchanged.
			If intNxtSpcCharPos < intStartMethodCharPos Then
				strMthd = strDoCmd
				ExtractDoCmdMethod = strMthd
				Exit Function
			Else
				If intNxtSpcCharPos > 0 Then
					strMthd = Mid(strDoCmd, intStartMethodCharPos + 1, intNxtSpcCharPos - intStartMethodCharPos - 1)
				Else
					strMthd = Mid(strDoCmd, intStartMethodCharPos + 1)
				End If
			End If
		End If

		ExtractDoCmdMethod = strMthd

PROC_EXIT:
		Exit Function

PROC_ERR:
		MsgBox("ExtractDoCmdMethod() - Error #" & Err.Number & vbCrLf & ErrorToString(), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, APP_NAME)
		Resume Next

	End Function

	''' <summary>
	''' Returns the text between the first pair of double quotes and also writes it back into the
	''' ByRef strDoCmd. For DoCmd.OpenForm "Main" the opening quote is at 16 and the closing one is
	''' 5th in the remainder, so Mid(s, 17, 4) gives Main. A missing quote returns an empty string
	''' and leaves strDoCmd as it was.
	''' </summary>
	Public Function ExtractObjName(ByRef strDoCmd As String) As String

		' Returns the name of the next Object Name

		Dim intCharPos As Short
		Dim intNxtDblQtCharPos As Short
		Dim strObj As String

		intCharPos = 0
		intNxtDblQtCharPos = 0
		strObj = ""

		intCharPos = InStr(strDoCmd, """")
		If intCharPos > 0 Then
			strObj = Mid(strDoCmd, intCharPos + 1)
			intNxtDblQtCharPos = InStr(strObj, """")
			If intNxtDblQtCharPos > 0 Then
				strDoCmd = Mid(strDoCmd, intCharPos + 1, intNxtDblQtCharPos - 1)
				ExtractObjName = strDoCmd
				Exit Function
			Else
				ExtractObjName = ""
				Exit Function
			End If
		Else
			ExtractObjName = ""
			Exit Function
		End If

	End Function

	''' <summary>
	''' Rewrites SQL that begins with PARAMETERS so that each bracketed name containing a space
	''' becomes a bare name with its first space replaced by an underscore, in both the declaration
	''' and the body. PARAMETERS [Start Date] DateTime; SELECT * FROM T WHERE D &gt; [Start Date]
	''' becomes PARAMETERS Start_Date DateTime; SELECT * FROM T WHERE D &gt; Start_Date. Other SQL
	''' comes back unchanged, and the ByRef argument is rewritten too.
	''' </summary>
	Public Function ExtractSQLParams(ByRef strSQL As String) As String

		' This function checks if the passed SQL Statement contains
		' a Parameters keyword - if so it extracts the passed parameters
		' to ensure that they are NOT found to be reserved words in the
		' later conversions

		On Error GoTo PROC_ERR

		Dim strParams As String
		Dim intCharPos As Short
		Dim intArrCS() As Short
		Dim intCounter As Short
		Dim intNumCommas As Short
		Dim int1stChar As Short
		Dim int2ndChar As Short
		Dim int3rdChar As Short
		Dim int4thChar As Short
		Dim strTmp As String
		Dim strParamArr() As String
		Dim intParamCnt As Short
		Dim intParamCharCnt As Short

		ReDim intArrCS(0)
		ReDim strParamArr(0)

		If Microsoft.VisualBasic.Left(strSQL, 10) = "PARAMETERS" Then
			' Splits at the first semicolon: strParams keeps the declaration without it, strSQL
			' keeps the rest, and the two are joined again with a semicolon at the end.
			strParams = Microsoft.VisualBasic.Left(strSQL, InStr(strSQL, ";") - 1)
			strSQL = Mid(strSQL, InStr(strSQL, ";") + 1)

			' Rip thru the params extracting our param variables

			If Mid(strParams, 12, 1) = "[" Then
				int1stChar = 12
				int2ndChar = InStr(12, strParams, "]")
				int4thChar = int2ndChar
				strParamArr(intParamCharCnt) = Mid(strParams, 13, int2ndChar - int1stChar - 1)
			Else
				int3rdChar = InStr(12, strParams, " ")
				int4thChar = int3rdChar
				strParamArr(intParamCharCnt) = Mid(strParams, 12, int3rdChar - 12)
			End If
			ReDim Preserve strParamArr(UBound(strParamArr) + 1)
			intParamCharCnt = intParamCharCnt + 1
			' Records the position of every comma after the first name; setting the loop variable
			' to the comma position makes the next search start just past it, and once no comma
			' remains InStr returns 0 and nothing more is recorded.
			For intCharPos = int4thChar To Len(strParams)
				int1stChar = InStr(intCharPos, strParams, ",")
				If int1stChar Then
					intArrCS(intParamCnt) = int1stChar
					ReDim Preserve intArrCS(UBound(intArrCS) + 1)
					intParamCnt = intParamCnt + 1
					intNumCommas = intNumCommas + 1
					intCharPos = int1stChar
				End If
			Next intCharPos

			For intCounter = 0 To intNumCommas - 1
				int1stChar = intArrCS(intCounter)
				' Each later name is taken to start two characters after its comma, that is after
				' one space, and ends at ] or at the next space just as the first name does.
				If Mid(strParams, int1stChar + 2, 1) = "[" Then
					int2ndChar = int1stChar + 2
					int3rdChar = InStr(int1stChar + 3, strParams, "]")
					strParamArr(intParamCharCnt) = Mid(strParams, int1stChar + 3, int3rdChar - int2ndChar - 1)
				Else
					int4thChar = InStr(int1stChar + 2, strParams, " ")
					strParamArr(intParamCharCnt) = Mid(strParams, int1stChar + 2, int4thChar - 1 - int1stChar - 1)
				End If
				ReDim Preserve strParamArr(UBound(strParamArr) + 1)
				intParamCharCnt = intParamCharCnt + 1
				int1stChar = intCounter + 1
			Next intCounter

			' strParamArr always ends with one unused slot, hence the upper bound minus one. Names
			' without a space are skipped, and Mid replaces only the first space, so A B C becomes
			' A_B C.
			For intCounter = 0 To UBound(strParamArr) - 1
				strTmp = strParamArr(intCounter)
				int4thChar = InStr(strTmp, " ")
				If int4thChar Then
					Mid(strTmp, int4thChar, 1) = "_"
					' The fourth argument of Replace is the start position, not a count, so starting at 1
					' every occurrence is replaced.
					strParams = Replace(strParams, "[" & strParamArr(intCounter) & "]", strTmp, 1)
					strSQL = Replace(strSQL, "[" & strParamArr(intCounter) & "]", strTmp, 1)
				Else
					Continue For
				End If
			Next intCounter

			strSQL = strParams & ";" & strSQL

		End If

		ExtractSQLParams = strSQL

PROC_EXIT:
		Exit Function

PROC_ERR:

		MsgBox("ExtractSQLParams() - Error #" & Err.Number & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, APP_NAME)
		Resume Next

	End Function

	''' <summary>
	''' Turns an object name into an identifier: trims it and cuts it to 40 characters, keeps
	''' digits, ASCII letters and codes 192 to 255, and puts x in place of a leading digit,
	''' underscore or other character and _ in place of any other character later on. 1st Qtr-Sales
	''' becomes xst_Qtr_Sales. The ByRef argument receives the result too.
	''' </summary>
	Public Function ChkObjName(ByRef strObjName As String) As String

		' Purpose: Parses passed Object Name to ensure that if the Object
		'		   name starts with a numeric or has non-alphanumeric
		'		   characters, the offending characters are replaced.

		Dim strObjChar As Char
		Dim intObjChars As Short
		Dim intCharPos As Short
		Dim intChr As Short

		strObjName = Microsoft.VisualBasic.Trim(strObjName)

		intObjChars = Len(strObjName)

		If intObjChars > 40 Then
			strObjName = Microsoft.VisualBasic.Left(strObjName, 40)
		End If

		For intCharPos = 1 To Len(strObjName)
			strObjChar = Mid(strObjName, intCharPos, 1)

			intChr = Asc(strObjChar)

			' Underscores after the first position fall into Case Else and are left as they are,
			' because only position 1 is rewritten for code 95.
			Select Case intChr
				Case 48 To 57, 65 To 90, 97 To 122, 192 To 255
					' 0 - 9, A - Z, a - z and accented characters
					If intCharPos = 1 And (intChr >= 48 And intChr <= 57) Then
						Mid(strObjName, intCharPos, 1) = "x"
					Else
						Mid(strObjName, intCharPos, 1) = Chr(intChr)
					End If
				Case Else
					If intChr = 95 Then
						If intCharPos = 1 Then
							Mid(strObjName, intCharPos, 1) = "x"
						End If
					Else
						If intCharPos = 1 Then
							Mid(strObjName, intCharPos, 1) = "x"
						Else
							Mid(strObjName, intCharPos, 1) = "_"
						End If
					End If
			End Select

		Next intCharPos

		intObjChars = Len(strObjName)

		If intObjChars > 40 Then
			' Name too long - chop bits off the end ...
			strObjName = Microsoft.VisualBasic.Left(strObjName, 40)
		End If

		ChkObjName = strObjName

	End Function

	''' <summary>
	''' Cleans a property value: blank or space-only values come back unchanged; otherwise flagged
	''' control codes become spaces and double quotes become single quotes.
	''' </summary>
	Public Function CheckObjProp(ByRef strPropVal As String) As String

		'Purpose: Parses the passed property value looking for non-printing
		'		  characters and Microsoft/Visual character issues

		If Microsoft.VisualBasic.Trim(strPropVal) <> "" Then
			strPropVal = ChkNonPrintChr(strPropVal)
			' IIf evaluates both arguments, so ReplaceDoubleQuotes runs on every non-blank value;
			' with no quote present it changes nothing, so the result is the same either way.
			strPropVal = IIf(InStr(strPropVal, """"), ReplaceDoubleQuotes(strPropVal), strPropVal)
		End If

		CheckObjProp = strPropVal

	End Function

	''' <summary>
	''' Reads the object's creation time from the MSysObjects system table through a parameterised
	''' query. It returns True when the open database has one of three file names and the date is on
	''' or before that file's cut-off. Errors, such as no matching row, are shown and execution
	''' resumes at the next statement, so the result stays False unless a Case sets it.
	''' </summary>
	Public Function SampleDbObjName(ByRef strObjName As String) As Boolean

		Dim rst As dao.Recordset
		Dim dbs As dao.Database
		Dim qdf As dao.QueryDef
		Dim strSQL As String
		Dim intCharPos As Short
		Dim strDateTime As String
		Dim dteDateCreated As Date
		Dim strFileName As String

		On Error GoTo PROC_ERR

		' The object name is passed as a query parameter rather than joined into the SQL text, so
		' quotes or brackets in it need no escaping.
		strSQL = "PARAMETERS pObjName Text ( 255 ); SELECT DateCreate FROM MSysObjects WHERE Name = pObjName"
		dbs = pAccessApp.CurrentDb()
		qdf = dbs.CreateQueryDef("", strSQL)
		qdf.Parameters("pObjName").Value = strObjName
		rst = qdf.OpenRecordset(dao.RecordsetTypeEnum.dbOpenSnapshot)

		strFileName = GetFileNameFromPath(dbs.Name)
		strDateTime = rst.Fields(0).Value
		' Only the text before the first space of the date-time's string form is kept and
		' implicitly converted back to a Date.
		intCharPos = InStr(strDateTime, " ")
		dteDateCreated = Microsoft.VisualBasic.Left(strDateTime, intCharPos - 1)
		' Only three file names have a cut-off; any other database returns False.
		Select Case strFileName
			Case "Northwind.mdb"
				If dteDateCreated <= #9/27/1996# Then
					SampleDbObjName = True
				End If
			Case "Orders.mdb"
				If dteDateCreated <= #10/24/1996# Then
					SampleDbObjName = True
				End If
			Case "Solutions.mdb"
				If dteDateCreated <= #10/16/1996# Then
					SampleDbObjName = True
				End If
			Case Else
				' Just passed back false by default !
		End Select

		rst.Close()

PROC_EXIT:
		Exit Function

PROC_ERR:

		MsgBox("SampleDbObjName() - Error #" & Err.Number & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, APP_NAME)
		Resume Next

	End Function

	''' <summary>
	''' Replaces every double quote with a single quote in place. Each step searches from the
	''' current position, and a replaced character no longer matches, so all quotes are reached
	''' within Len steps; Say "Hi" becomes Say 'Hi'. The ByRef argument is changed too.
	''' </summary>
	Public Function ReplaceDoubleQuotes(ByRef strToReplace As String) As String

		' Purpose : Replaces all instances of the double quote ( " ) with the single '
		'			quote if the passed string has any..

		Dim intNamePos As Short
		Dim strQuote1 As String
		Dim strQuote2 As String
		Dim x As Short

		strQuote1 = """" ' Double quote character
		strQuote2 = "'" ' Single quote character
		x = Len(strToReplace)
		For intNamePos = 1 To x
			Dim I As Short
			I = InStr(intNamePos, strToReplace, strQuote1, CompareMethod.Text)
			If I > 0 Then
				Mid(strToReplace, I, 1) = strQuote2
			End If
		Next intNamePos

		ReplaceDoubleQuotes = strToReplace

	End Function

	''' <summary>
	''' Replaces only the first occurrence by joining the text before it, the replacement and the
	''' text after it, so (a.b.c, ., -) gives a-b.c; with no match the source is returned unchanged.
	''' The ByRef source variable receives the result as well.
	''' </summary>
	Public Function ReplaceString(ByRef strSource As String, ByRef strToReplace As String, ByRef strReplacement As String) As String

		' Purpose: Replaces strToReplace string with strReplacement string within the strSource

		Dim x As Short
		Dim intNumChars As Short
		Dim intStrPos As Short

		intStrPos = Len(strToReplace)
		intNumChars = Len(strReplacement)

		' InStr finds an empty strToReplace at position 1, so in that case the replacement is put
		' in front of the source.
		x = InStr(strSource, strToReplace)
		If x > 0 Then
			Dim pos As Short
			Dim strRest As String
			Dim y As String

			pos = x + intStrPos

			y = Microsoft.VisualBasic.Left(strSource, x - 1)
			strRest = Mid(strSource, pos)

			strSource = y & strReplacement & strRest

		End If

		ReplaceString = strSource

	End Function

	Public Sub GetDatabaseProps()
		Dim db As dao.Database
		Dim i As Short

		On Error Resume Next

		db = pAccessApp.CurrentDb()

		For i = 0 To db.Properties.Count
		Next i

	End Sub

	''' <summary>
	''' Returns True when the open database's file name is one of a fixed set and the query's
	''' creation date equals one of the dates listed for that file. A lookup error is shown and
	''' execution resumes, so the result stays False unless a date matches.
	''' </summary>
	Public Function IsSampleQueryName(ByRef strQueryName As Object) As Boolean

		Dim db As dao.Database
		Dim strFileName As String
		Dim blnFlag As Boolean
		Dim dteCreated As Date

		db = pAccessApp.CurrentDb()
		blnFlag = False

		strFileName = GetFileNameFromPath(db.Name)

		On Error GoTo PROC_ERR

		' Formatting as Short Date and converting back to Date drops the time of day, so the
		' creation date can be compared for equality with plain date literals.
		dteCreated = Format(db.QueryDefs(strQueryName).DateCreated, "Short Date")

		Select Case strFileName
			Case "AddrBook.mdb"
				If dteCreated = #10/11/1997# Or dteCreated = #11/30/1997# Or dteCreated = #6/4/1998# Or dteCreated = #10/20/1998# Or dteCreated = #12/19/1999# Then
					blnFlag = True
				End If
			Case "Contact.mdb"
				If dteCreated = #10/21/1997# Or dteCreated = #12/11/1997# Or dteCreated = #4/11/1998# Or dteCreated = #5/9/1998# Or dteCreated = #12/19/1999# Then
					blnFlag = True
				End If
			Case "Inventry.mdb"
				If dteCreated = #11/23/1997# Or dteCreated = #5/9/1998# Or dteCreated = #10/20/1998# Or dteCreated = #12/19/1999# Then
					blnFlag = True
				End If
			Case "Northwind.mdb", "NORTHWIND.MDB", "NORTHWIND 2003.ACCDB", "NORTHWIND 2007.ACCDB", "NWIND.MDB"
				If dteCreated = #9/13/1995# Or dteCreated = #6/21/1996# Or dteCreated = #11/24/1998# Or dteCreated = #12/19/1999# Then
					blnFlag = True
				End If
		End Select

PROC_EXIT:

		db = Nothing
		IsSampleQueryName = blnFlag
		Exit Function

PROC_ERR:

		MsgBox("Error #" & Err.Number & " " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, APP_NAME)
		Resume Next

	End Function

	''' <summary>
	''' Same test as IsSampleQueryName, applied to documents in the DAO Forms container, with the
	''' file name upper-cased first so its letter case does not matter; two files test a date range
	''' instead of single dates. There is no error handler, so a name missing from the container
	''' raises to the caller.
	''' </summary>
	Function IsSampleFormName(ByRef strFormName As Object) As Boolean

		Dim db As dao.Database
		Dim dbs As dao.Container
		Dim blnFlag As Boolean
		Dim strFileName As String
		Dim dteCreated As Date

		db = pAccessApp.CurrentDb()
		dbs = db.Containers("Forms")
		blnFlag = False

		strFileName = GetFileNameFromPath(db.Name)

		dteCreated = Format(dbs.Documents(strFormName).DateCreated, "Short Date")

		Select Case UCase(strFileName)
			Case "BIBLIO.MDB", "NWIND.MDB"
				If dteCreated = #9/17/2003# Then
					blnFlag = True
				End If
			Case "ADDRBOOK.MDB"
				If dteCreated = #10/8/1997# Or dteCreated = #10/11/1997# Or dteCreated = #12/3/1997# Or dteCreated = #12/7/1997# Or dteCreated = #12/8/1997# Then
					blnFlag = True
				End If
			Case "CONTACT.MDB"
				If dteCreated >= #10/12/1997# And dteCreated <= #10/21/1997# Then
					blnFlag = True
				End If
			Case "INVENTRY.MDB"
				If dteCreated = #11/19/1997# Or dteCreated = #12/20/1997# Or dteCreated = #5/19/2001# Then
					blnFlag = True
				End If
			Case "NORTHWIND 2003.ACCDB"
				If dteCreated = #1/24/2007# Or dteCreated = #2/10/2007# Or dteCreated = #7/7/2007# Or dteCreated = #3/7/2007# Then
					blnFlag = True
				End If
			Case "NORTHWIND 2007.ACCDB"
				If dteCreated = #10/11/2006# Or dteCreated = #12/14/2006# Or dteCreated = #12/15/2006# Or dteCreated = #3/7/2007# Or _
				dteCreated = #1/4/2007# Or dteCreated = #1/5/2007# Or dteCreated = #1/8/2007# Or _
				dteCreated = #1/9/2007# Or dteCreated = #1/23/2007# Or dteCreated = #1/24/2007# Or _
				dteCreated = #2/10/2007# Or dteCreated = #3/2/2007# Then
					blnFlag = True
				End If
			Case "NORTHWIND.MDB"
				If dteCreated = #9/13/1995# Or dteCreated = #5/24/1996# Or dteCreated = #7/24/1996# Or dteCreated = #9/27/1996# Or dteCreated = #11/24/1998# Or dteCreated = #1/22/1999# Or dteCreated = #1/8/2000# Or dteCreated = #6/8/2000# Or dteCreated = #7/2/2000# Or dteCreated = #8/1/2000# Or dteCreated = #4/4/2001# _
				Or dteCreated = #10/6/2009# Or dteCreated = #10/7/2009# Then
					blnFlag = True
				End If
			Case "ORDERS.MDB"
				If dteCreated >= #8/29/1995# And dteCreated <= #8/8/1996# Then
					blnFlag = True
				End If
			Case "SOLUTIONS.MDB"
				If dteCreated = #10/8/1996# Then
					blnFlag = True
				End If
			Case Else
				blnFlag = False
		End Select

		dbs = Nothing
		db = Nothing

		IsSampleFormName = blnFlag

	End Function

	Public Sub DisplayFormProps(ByRef strFormName As String)

		Dim db As dao.Database
		Dim dbs As dao.Container
		Dim doc As dao.Document

		db = pAccessApp.CurrentDb()
		dbs = db.Containers(2)

		Dim prp As Object

		With dbs
			For Each doc In .Documents
				With doc

					If .Name = strFormName Then
						For Each prp In .Properties
							With prp
							End With
						Next

					End If

				End With
			Next
		End With

	End Sub

	''' <summary>
	''' Same pattern against the Reports container, with date lists for four file names and no error
	''' handler, so lookup errors reach the caller.
	''' </summary>
	Public Function IsSampleReportName(ByRef strReportName As Object) As Boolean

		Dim db As dao.Database
		Dim dbs As dao.Container
		Dim strFileName As String
		Dim blnFlag As Boolean
		Dim dteCreated As Date

		db = pAccessApp.CurrentDb()
		dbs = db.Containers("Reports")

		blnFlag = False

		strFileName = GetFileNameFromPath(db.Name)

		dteCreated = Format(dbs.Documents(strReportName).DateCreated, "Short Date")

		Select Case strFileName
			Case "AddrBook.mdb"
				If dteCreated = #10/8/1997# Or dteCreated = #2/5/1998# Then
					blnFlag = True
				End If
			Case "Contact.mdb"
				If dteCreated = #10/12/1997# Or dteCreated = #10/21/1997# Or dteCreated = #11/30/1997# Then
					blnFlag = True
				End If
			Case "Inventry.mdb"
				If dteCreated = #11/19/1997# Or dteCreated = #5/9/1998# Then
					blnFlag = True
				End If
			Case "Northwind.mdb"
				If dteCreated = #9/13/1995# Or dteCreated = #9/16/1996# Or dteCreated = #7/5/1998# Then
					blnFlag = True
				End If
		End Select

		dbs = Nothing
		db = Nothing

		IsSampleReportName = blnFlag

	End Function

	''' <summary>
	''' Same pattern against the Scripts container, where DAO keeps macros; the first file name has
	''' an empty Case, so it always gives False.
	''' </summary>
	Public Function IsSampleMacroName(ByRef strMacroName As Object) As Boolean

		Dim db As dao.Database
		Dim dbs As dao.Container
		Dim strFileName As String
		Dim blnFlag As Boolean
		Dim dteCreated As Date

		db = pAccessApp.CurrentDb()
		dbs = db.Containers("Scripts")

		blnFlag = False

		strFileName = GetFileNameFromPath(db.Name)

		dteCreated = Format(dbs.Documents(strMacroName).DateCreated, "Short Date")

		Select Case strFileName
			Case "AddrBook.mdb"
			Case "Contact.mdb"
				If dteCreated = #8/29/1995# Or dteCreated = #8/13/1996# Or dteCreated = #8/19/1996# Or dteCreated = #8/23/1996# Or dteCreated = #8/29/1996# Then
					blnFlag = True
				End If
			Case "Inventry.mdb"
				If dteCreated = #10/8/1996# Then
					blnFlag = True
				End If
			Case "Northwind.mdb"
				If dteCreated = #9/13/1995# Or dteCreated = #5/24/1996# Or dteCreated = #9/27/1996# Or dteCreated = #9/27/1999# Then
					blnFlag = True
				End If
		End Select

		dbs = Nothing
		db = Nothing

		IsSampleMacroName = blnFlag

	End Function

	''' <summary>
	''' Same pattern against the Modules container, with one extra way to match in each of the four
	''' listed files.
	''' </summary>
	Function IsSampleModuleName(ByRef strModuleName As String) As Boolean

		Dim db As dao.Database
		Dim dbs As dao.Container
		Dim blnFlag As Boolean
		Dim strFileName As String
		Dim dteCreated As Date

		db = pAccessApp.CurrentDb()
		dbs = db.Containers("Modules")

		blnFlag = False

		strFileName = GetFileNameFromPath(db.Name)

		dteCreated = Format(dbs.Documents(strModuleName).DateCreated, "Short Date")

		Select Case strFileName
			Case "AddrBook.mdb"
				' Left(..., 9) = Converted is true for names carrying the Converted_ prefixes
				' noted beside pstrCnvFrm, pstrCnvQry and pstrCnvMod, whatever their creation
				' date.
				If dteCreated = #10/11/1997# Or dteCreated = #10/20/1997# Or dteCreated = #12/7/1997# Or Microsoft.VisualBasic.Left(strModuleName, 9) = "Converted" Then
					blnFlag = True
				End If
			Case "Contact.mdb"
				If dteCreated = #10/20/1997# Or dteCreated = #12/7/1997# Or Microsoft.VisualBasic.Left(strModuleName, 9) = "Converted" Then
					blnFlag = True
				End If
			Case "Inventry.mdb"
				If dteCreated = #11/19/1997# Or dteCreated = #12/7/1997# Or Microsoft.VisualBasic.Left(strModuleName, 9) = "Converted" Then
					blnFlag = True
				End If
			Case "Northwind.mdb"
				If dteCreated = #9/13/1995# Or dteCreated = #8/02/1996# Or dteCreated = #8/30/1996# Or Microsoft.VisualBasic.Left(strModuleName, 9) = "Converted" Then
					blnFlag = True
				End If
		End Select

		dbs = Nothing
		db = Nothing

		IsSampleModuleName = blnFlag

	End Function

	''' <summary>
	''' Returns the names of the fields at zero-based positions intCol - 1 and intCol of the table
	''' after FROM, joined by a comma. With fields ID, Name, City and intCol = 1 it gives ID,Name;
	''' intCol = 0 gives ,ID because position -1 never matches. Past the last field, only the
	''' previous name or nothing comes back.
	''' </summary>
	Public Function ExtractBoundCol(ByRef strSQL As String, ByRef intCol As Short) As String

		Dim db As dao.Database
		Dim rs As dao.TableDef
		Dim fld As dao.Field
		Dim intCharPos As Short
		Dim intScdCharPos As Short
		Dim intThrdCharPos As Short
		Dim intTmp As Short
		Dim strFLstBuild As String
		Dim strTableName As String

		intCharPos = 0
		intScdCharPos = 0
		intThrdCharPos = 0
		intTmp = 0
		strFLstBuild = ""
		strTableName = ""

		' UCase of the literal is still FROM, so the search is for that exact text, and the table
		' name is taken to start five characters on, after FROM and one space. With no FROM the
		' name stays empty, and the TableDefs lookup below raises to the caller.
		intCharPos = InStr(strSQL, Microsoft.VisualBasic.UCase("FROM"))

		If intCharPos > 0 Then
			strTableName = Mid(strSQL, intCharPos + 5)
			intScdCharPos = InStr(strTableName, " ")
			If intScdCharPos > 0 Then	 'more than 1 table..........
				strTableName = Microsoft.VisualBasic.Trim(Mid(strTableName, intScdCharPos - intCharPos + 4))
			Else	 ' single table
				intThrdCharPos = InStr(strTableName, ";")
				If intThrdCharPos > 0 Then
					strTableName = Mid(strTableName, 1, intThrdCharPos - 1)
				End If
			End If
		End If

		db = pAccessApp.CurrentDb()

		rs = db.TableDefs(strTableName)

		intTmp = 0

		' Fields are visited in TableDef order, and Exit For stops as soon as the field at intCol
		' has been appended.
		For Each fld In rs.Fields
			With fld
				If intTmp = intCol Then
					'Send back the last fld name
					strFLstBuild = strFLstBuild & "," & .Name
					Exit For
				Else
					If intTmp = intCol - 1 Then
						' Store away the fld names...
						strFLstBuild = .Name
					End If
				End If
				intTmp = intTmp + 1
			End With
		Next

		ExtractBoundCol = strFLstBuild

		rs = Nothing
		db = Nothing

	End Function

	''' <summary>
	''' Returns the first table name after FROM: text up to a comma as it is; otherwise the text
	''' before WHERE or a semicolon, trimmed and wrapped in square brackets. SELECT * FROM Orders
	''' WHERE ID=1; gives [Orders]. With no FROM the result is empty, and text with no space after
	''' FROM is returned whole without brackets.
	''' </summary>
	Public Function ExtractTableName(ByRef strSQL As String) As String

		' Purpose: Returns the Table name in [ ] from the supplied SQL String

		Dim intCharPos As Short
		Dim intScdCharPos As Short
		Dim intThrdCharPos As Short
		Dim intFrthCharPos As Short
		Dim intTmp As Short
		Dim strTbl As String

		intCharPos = 0
		intScdCharPos = 0
		intThrdCharPos = 0
		intFrthCharPos = 0
		intTmp = 0
		strTbl = ""

		intCharPos = InStr(strSQL, Microsoft.VisualBasic.UCase("FROM"))

		If intCharPos > 0 Then
			strTbl = Mid(strSQL, intCharPos + 5)
			intScdCharPos = InStr(strTbl, " ")

			If intScdCharPos > 0 Then
				intThrdCharPos = InStr(strTbl, ",")
				If intThrdCharPos > 0 Then
					strTbl = Mid(strTbl, 1, intThrdCharPos - 1)
				Else
					intFrthCharPos = InStr(strTbl, Microsoft.VisualBasic.UCase("where"))
					If intFrthCharPos > 0 Then
						strTbl = Microsoft.VisualBasic.Trim(Mid(strTbl, 1, intFrthCharPos - 1))
					Else
						intTmp = InStr(strTbl, ";")
						If intTmp > 0 Then
							strTbl = Mid(strTbl, 1, intTmp - 1)
						Else
							strTbl = Microsoft.VisualBasic.Trim(Mid(strTbl, 1))
						End If
					End If
					strTbl = "[" & strTbl & "]"
				End If
			End If
		End If

		ExtractTableName = strTbl

	End Function

	Public Function ExtractCurrDbVar(ByRef strCurrDb As String) As String

		' Purpose : Returns the name of the database object variable the conversion
		'			tool allocates to the current database.

		' See https://support.microsoft.com/kb/237777
		' Set gdbsNorthwind = DBEngine.Workspaces(0).Databases(0)

		Dim intSetPos As Short
		Dim intEquPos As Short

		intSetPos = InStr(strCurrDb, "Set")
		intEquPos = InStr(strCurrDb, "=")

		' The start skips Set and one space, and the length stops one character short of =,
		' dropping the space before it. In Set gdbs = DBEngine.Workspaces(0).Databases(0), Set is
		' at 1 and = at 10, so Mid(s, 5, 4) gives gdbs.
		ExtractCurrDbVar = Mid(strCurrDb, intSetPos + 4, intEquPos - 1 - (intSetPos + 4))

	End Function

	''' <summary>
	''' Splits an Access form at its page breaks into new forms, each created with strFormName as
	''' template: one form per page-break top plus one more. Each form receives the controls whose
	''' Top lies in its band, with detail-section tops shifted up by the band's start. Properties
	''' are copied one at a time, skipping a fixed list of names, and each form is saved before the
	''' next is made; blnMessage decides whether a summary is shown.
	''' </summary>
	Public Sub CreateNewForm(ByRef strFormName As String, ByRef blnMessage As Boolean)

		Dim newObj As Object
		Dim frmName As Object
		Dim tmpCtlOLD As Object
		Dim tmpCtlNEW As Object

		Dim intType As Short
		Dim sngArrTops() As Short
		Dim sngHeight As Short
		Dim sngNewLeft As Short
		Dim intSctn As Short
		Dim sngOrigLeftVal As Short
		Dim sngOrigTopVal As Short
		Dim sngOrigWidthVal As Short
		Dim sngPrevTop As Short
		Dim i As Short
		Dim strNewFormName As String
		Dim strTmp As String
		Dim intTop As Short
		Dim intPrevTop As Short
		Dim intFormCtr As Short
		Dim intPropCount As Short
		Dim intCounter As Short
		Dim strCtlNm As String
		Dim strPropNm As String
		Dim blnRedimmed As Boolean
		Dim tmpName As Object
		Dim intDtlVariant As Short
		Dim intPageHdrVariant As Short
		Dim intPageFtrVariant As Short
		Dim intHdrVariant As Short
		Dim intFtrVariant As Short
		Dim intFormHeight As Short
		Dim intNewHdrVariant As Short
		Dim intNewFtrVariant As Short

		Dim strOrigNm As String
		Dim strClientName As String
		Dim blnDisable As Boolean
		Dim strNewName As String
		Dim arrPropNm() As String
		Dim arrPropVal() As Object
		Dim strFinalName As String

		intDtlVariant = 0
		intPageHdrVariant = 0
		intPageFtrVariant = 0
		intHdrVariant = 0
		intFtrVariant = 0
		intFormHeight = 0
		intNewHdrVariant = 0
		intNewFtrVariant = 0

		strOrigNm = ""
		strNewName = ""
		strClientName = ""
		strFinalName = ""

		blnRedimmed = False

		ReDim sngArrTops(0)

		On Error GoTo PROC_ERR
		Dim applc As Microsoft.Office.Interop.Access.Application

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		applc = pAccessApp

		' The form is closed and reopened in design view so that pAccessApp.Forms(strFormName)
		' below finds it open and its design properties can be read.
		applc.DoCmd.Close(Microsoft.Office.Interop.Access.AcObjectType.acForm, strFormName)
		applc.DoCmd.OpenForm(strFormName, Microsoft.Office.Interop.Access.AcFormView.acDesign)
		System.Windows.Forms.SendKeys.Send("{F5}") 'Give back the focus to the application
		applc = Nothing

		'set the reference to the form
		frmName = pAccessApp.Forms(strFormName)

		With frmName
			' Collects the Top of every page-break control; each store is followed by ReDim
			' Preserve, so the array always ends with an extra slot holding 0, which the band
			' logic uses to mark the last band. Breaks at 2000 and 4000 give {2000, 4000, 0}.
			For Each tmpCtlOLD In .Controls
				With tmpCtlOLD
					If .ControlType = Microsoft.Office.Interop.Access.AcControlType.acPageBreak Then 'Invisible control
						sngOrigTopVal = .Top
						sngArrTops(UBound(sngArrTops)) = sngOrigTopVal
						ReDim Preserve sngArrTops(UBound(sngArrTops) + 1)
					End If
				End With
			Next

			' Runs once per array slot, so N page breaks yield N + 1 new forms; after the loop
			' intCounter equals that count, which the closing message relies on.
			For intCounter = 0 To UBound(sngArrTops)
				intFormCtr = intCounter

				' Each pass creates a new form from the source form as template; its generated
				' name goes into strTmp, and the first one is kept in strFinalName for the
				' message.
				newObj = pAccessApp.CreateForm(, strFormName)
				With newObj
					strTmp = .Name
					If intCounter = 0 Then
						strFinalName = strTmp
					End If

					If pAccessApp.CurrentDb().Version > 3 Then
						.HasModule = True
					End If

					' Sections 0 to 4 are summed; when the total exceeds MAX_VB_FORM_HEIGHT only
					' the detail section (Section 0) is shortened, by exactly the excess.
					sngHeight = .Section(1).Height + .Section(3).Height + .Section(0).Height + .Section(4).Height + .Section(2).Height
					If sngHeight > MAX_VB_FORM_HEIGHT Then
						.Section(0).Height = MAX_VB_FORM_HEIGHT - .Section(1).Height - .Section(3).Height - .Section(4).Height - .Section(2).Height
					End If

					For Each tmpCtlOLD In frmName.Controls
						With tmpCtlOLD
							If .ControlType <> Microsoft.Office.Interop.Access.AcControlType.acPageBreak Then
								strNewName = .Parent.Name
								strClientName = .Name
								intType = .ControlType
								intSctn = .Section
								sngOrigWidthVal = .Width
								sngOrigLeftVal = .Left
								sngOrigTopVal = .Top
								sngHeight = .Height

								' Property names and values are captured by index into two
								' parallel arrays that grow by one per property, so each ends one
								' slot longer than the property count.
								ReDim arrPropNm(i)
								ReDim arrPropVal(i)

								intPropCount = .Properties.Count
								For i = 0 To intPropCount - 1
									tmpName = tmpCtlOLD.Properties(i)
									strPropNm = tmpName.Name

									arrPropNm(i) = strPropNm
									arrPropVal(i) = tmpCtlOLD.Properties(i)

									ReDim Preserve arrPropNm(UBound(arrPropNm) + 1)
									ReDim Preserve arrPropVal(UBound(arrPropVal) + 1)
								Next i

								' Band choice: form 0 takes controls above the first break; a
								' middle form takes tops from the previous break up to its own
								' break; the last form, whose slot holds 0, takes tops at or below
								' the last break. With {2000, 4000, 0}, a detail control at 2500
								' goes to form 1 with Top 500.
								Select Case intCounter
									Case 0
										intTop = sngArrTops(intFormCtr)
										If sngOrigTopVal < intTop Then
											If intSctn = 0 Then
												' In the first band Top is already below intTop, so
												' the difference is negative and the IIf keeps the
												' original Top.
												sngOrigTopVal = IIf(sngOrigTopVal - intTop < 0, sngOrigTopVal, sngOrigTopVal - intTop)
											End If
											' CreateControl receives the new form name, control
											' type, section and parent name, no column name, then
											' the source control's left, top, width and height.
											tmpCtlNEW = pAccessApp.CreateControl(strTmp, intType, intSctn, strNewName, , sngOrigLeftVal, sngOrigTopVal, sngOrigWidthVal, sngHeight)
											With tmpCtlNEW
												' Custom controls and object frames have their
												' OleData copied from the source control instead of
												' the property list, and then only Top is set.
												If intType = Microsoft.Office.Interop.Access.AcControlType.acCustomControl Or intType = Microsoft.Office.Interop.Access.AcControlType.acObjectFrame Then
													newObj(.Name).OleData = frmName(strClientName).OleData
													.Properties("Top") = sngOrigTopVal
												Else
													For i = 0 To UBound(arrPropVal)
														strPropNm = .Properties(i).Name
														If strPropNm = arrPropNm(i) Then
															Select Case strPropNm
																' Properties are paired by index, and one is copied
																' only when the names at that index match; the names
																' in this Case are never written.
																Case "EventProcPrefix", "ControlType", "Section", "PictureData", "ObjectPalette", "LpOleObject", "ObjectVerbsCount", "Action", "OLEType", "Text", "SelText", "SelStart", "SelLength", "InSelection", "ListCount", "Item"

																Case Else
																	.Properties(i) = arrPropVal(i)
															End Select
														End If
													Next
												End If
											End With

										End If
									Case Else
										intPrevTop = intCounter
										intTop = sngArrTops(intPrevTop)
										' A non-zero slot marks a middle band bounded by the
										' previous and the current break; the trailing 0 marks the
										' last band, bounded only by the previous break.
										If intTop Then
											sngPrevTop = sngArrTops(intPrevTop - 1)
											If sngOrigTopVal >= sngPrevTop And sngOrigTopVal < intTop Then
												If intSctn = 0 Then
													sngOrigTopVal = IIf(sngOrigTopVal - sngPrevTop < 0, sngOrigTopVal, sngOrigTopVal - sngPrevTop)
												End If
												tmpCtlNEW = pAccessApp.CreateControl(strTmp, intType, intSctn, strNewName, , sngOrigLeftVal, sngOrigTopVal, sngOrigWidthVal, sngHeight)
												With tmpCtlNEW
													If intType = Microsoft.Office.Interop.Access.AcControlType.acCustomControl Or intType = Microsoft.Office.Interop.Access.AcControlType.acObjectFrame Then
														newObj(.Name).OleData = frmName(strClientName).OleData
														.Properties("Top") = sngOrigTopVal
													Else
														For i = 0 To UBound(arrPropVal)
															strPropNm = .Properties(i).Name
															If strPropNm = arrPropNm(i) Then
																Select Case strPropNm
																	Case "EventProcPrefix", "ControlType", "Section", "PictureData", "ObjectPalette", "LpOleObject", "ObjectVerbsCount", "Action", "OLEType", "Text", "SelText", "SelStart", "SelLength", "InSelection", "ListCount", "Item"

																	Case "Top"
																		.Properties(i) = sngOrigTopVal 'Adjust the top value
																	Case Else
																		.Properties(i) = arrPropVal(i)
																End Select
															End If
														Next
													End If
												End With
											End If
										Else
											sngPrevTop = sngArrTops(intPrevTop - 1)
											If sngOrigTopVal >= sngPrevTop Then
												If intSctn = 0 Then
													sngOrigTopVal = IIf(sngOrigTopVal - sngPrevTop < 0, sngOrigTopVal, sngOrigTopVal - sngPrevTop)
												End If
												tmpCtlNEW = pAccessApp.CreateControl(strTmp, intType, intSctn, strNewName, , sngOrigLeftVal, sngOrigTopVal, sngOrigWidthVal, sngHeight)
												With tmpCtlNEW
													If intType = Microsoft.Office.Interop.Access.AcControlType.acCustomControl Or intType = Microsoft.Office.Interop.Access.AcControlType.acObjectFrame Then
														newObj(.Name).OleData = frmName(strClientName).OleData
														.Properties("Top") = sngOrigTopVal
													Else
														For i = 0 To UBound(arrPropVal)
															strPropNm = .Properties(i).Name
															If strPropNm = arrPropNm(i).ToString() Then
																Select Case strPropNm
																	Case "EventProcPrefix", "ControlType", "Section", "PictureData", "ObjectPalette", "LpOleObject", "ObjectVerbsCount", "Action", "OLEType", "Text", "SelText", "SelStart", "SelLength", "InSelection", "ListCount", "Item"

																	Case "Top"
																		.Properties(i) = sngOrigTopVal
																	Case Else
																		.Properties(i) = arrPropVal(i)
																End Select
															End If
														Next
													End If
												End With
											End If
										End If
								End Select
							End If
						End With
					Next 'tmpCtlOLD form open object in design mode
				End With

				' Each new form is saved and closed before the next one is created, and
				' RefreshDatabaseWindow makes it appear in the database window.
				pAccessApp.DoCmd.Close(Microsoft.Office.Interop.Access.AcObjectType.acForm, strTmp, Microsoft.Office.Interop.Access.AcCloseSave.acSaveYes)
				pAccessApp.RefreshDatabaseWindow()

			Next 'For intCounter = 0 To UBound(sngArrTops)
		End With

		If blnMessage Then
			' One form is reported by name, two by first and last name, and more as a range from
			' strFinalName to the last created name left in strTmp.
			If intCounter = 1 Then
				MsgBox("Successfully created " & LTrim(Str(intCounter)) & " new Form named " & strFinalName & ".", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, APP_NAME)
			Else
				If intCounter = 2 Then
					MsgBox("Successfully created " & LTrim(Str(intCounter)) & " new Forms named " & strFinalName & " and " & strTmp & ".", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, APP_NAME)
				Else
					MsgBox("Successfully created " & LTrim(Str(intCounter)) & " new Forms named " & strFinalName & " through to " & strTmp & ".", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, APP_NAME)
				End If
			End If
		End If

		frmName = Nothing
		newObj = Nothing

PROC_EXIT:
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub

PROC_ERR:
		Select Case Err.Number
			' Errors in this list are resumed silently; any other error is shown with strPropNm,
			' the property last handled, and also resumed, so a single failing property does not
			' stop the form being built.
			Case 438, 2100, 2101, 2104, 2110, 2113, 2125, 2135, 2167, 2184, 2185, 2186, 2187, 2192, 2196, 2220, 2448, 2462, 2467, 2480, 2771, 7751, 7766, 7777
				Resume Next

			Case Else
				MsgBox("CreateNewForm() - Error #" & Err.Number & " Property Name = " & strPropNm & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Create New Form")
				Resume Next

		End Select

	End Sub

	Public Function StripCRLF(ByRef strSource As String) As String

		Dim intCharPos As Short
		Dim intPos As Short
		Dim intSrcLen As Short
		Dim strVBCRLF As String

		strVBCRLF = vbCrLf
		intSrcLen = Len(strSource)

		For intCharPos = intSrcLen To 1 Step -1
			intPos = InStr(intCharPos, strSource, strVBCRLF)
			If intPos > 0 Then
				Mid(strSource, intCharPos, 3) = "  "
			End If
		Next intCharPos

		' ChkNonPrintChr then turns any code below 32 still present, carriage returns and line
		' feeds included, into spaces.
		strSource = ChkNonPrintChr(strSource)

		StripCRLF = strSource

	End Function

	''' <summary>
	''' Formats a count of seconds as hh:mm:ss followed by the word seconds, with hours not wrapped
	''' at 24. For 3725: 3725 \ 3600 = 1 hour, 3725 \ 60 = 62 with 62 Mod 60 = 2 minutes, and 3725
	''' Mod 60 = 5, giving 01:02:05 seconds. The Short parameter caps input at 32767, which gives
	''' 09:06:07 seconds.
	''' </summary>
	Public Function CalcConversionTime(ByRef intNumSecs As Short) As String

		Dim intHrs As Short
		Dim intMins As Short
		Dim intSecs As Short

		intHrs = 0
		intMins = 0
		intSecs = 0

		If intNumSecs >= 3600 Then
			intHrs = intNumSecs \ 3600
			' With Option Strict Off the IIf result, a string such as 01, is converted back to
			' Short, which drops the zero again; the two-digit padding comes from Format(..., 00)
			' at the end.
			intHrs = IIf(intHrs < 10, "0" & intHrs, intHrs)
		End If

		intMins = intNumSecs \ 60
		intMins = IIf(intMins Mod 60 = 0, 0, intMins Mod 60)
		intMins = IIf(intMins < 10, "0" & intMins, intMins)

		intSecs = intNumSecs Mod 60
		intSecs = IIf(intSecs = 60, 0, IIf(intSecs > 60, intSecs - 60, intSecs))
		intSecs = IIf(intSecs < 10, "0" & intSecs, intSecs)

		CalcConversionTime = Format(intHrs, "00") & ":" & Format(intMins, "00") & ":" & Format(intSecs, "00") & " seconds"

	End Function

	''' <summary>
	''' Creates a form through the UpgradeSupport instance, adds a tab control and a text box on the
	''' page named Page2, and moves the text box down by 720 twips converted to pixels. It then
	''' selects and restores the new form.
	''' </summary>
	Public Sub CreateControlOnPage()

		Dim frmNew As System.Windows.Forms.Form
		Dim tmpCtl As System.Windows.Forms.Control

		frmNew = UpgradeSupport.AccessApplication_definst.CreateForm()

		tmpCtl = UpgradeSupport.AccessApplication_definst.CreateControl(frmNew.Name, Microsoft.Office.Interop.Access.AcControlType.acTabCtl) '-- the tab control

		tmpCtl = UpgradeSupport.AccessApplication_definst.CreateControl(frmNew.Name, Microsoft.Office.Interop.Access.AcControlType.acTextBox, , "Page2") 'A control on Page2
		tmpCtl.Top = VB6.TwipsToPixelsY(720) 'Setback the top...this will do for now...

		UpgradeSupport.AccessApplication_definst.DoCmd.SelectObject(Microsoft.Office.Interop.Access.AcObjectType.acForm, frmNew.Name)
		UpgradeSupport.AccessApplication_definst.DoCmd.Restore()


	End Sub


    ''' <summary>
    ''' Builds a single new form holding a tab control and copies the source form's controls onto
    ''' it. Detail controls go to the tab page Page1, Page2 and so on that matches their page-break
    ''' band; controls in other sections keep their own section. The new form is saved under its
    ''' generated name at the end.
    ''' </summary>
    Public Sub CreateNewFormInTab(ByRef strFormName As String, ByRef blnMessage As Boolean)

        Dim newObj, tmpCtlNEW, frmName, tmpCtlOLD As Object
        Dim sngArrTops() As Short
        Dim intPrevTop, intType, intSctn As Short
        Dim strOrigNm, strClientName, strNewName, strCtlNm, strPropNm, strTmp As String
        Dim arrPropNm() As String
        Dim arrPropVal() As Object
        Dim sngOrigHeight, sngHeight, sngOrigLeftVal, sngNewLeftVal, sngOrigWidthVal, sngOrigTopVal As Short
        Dim strNewFormName, strFinalName, strMxFormNm As String
        Dim blnRedimmed, blnDisable As Boolean
        Dim i, j As Short
        Dim intPropCount, intCounter, intCtr, intRCnts, intFormCtr, intHdrVariant, intFtrVariant, intFormHeight, intNewHdrVariant, intNewFtrVariant As Integer
        Dim sngTop, sngPrevTop, sngHdrTop, sngFtrTop As Short
        Dim sngDtlVariant, sngPageHdrVariant, sngPageFtrVariant As Object

        ReDim sngArrTops(0)

        On Error GoTo PROC_ERR
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        pAccessApp.DoCmd.Close(Microsoft.Office.Interop.Access.AcObjectType.acForm, strFormName)
        pAccessApp.DoCmd.OpenForm(strFormName, Microsoft.Office.Interop.Access.AcFormView.acDesign)

        System.Windows.Forms.SendKeys.Send("{F5}") 'Give back the focus to the application

        'set the reference to the form
        frmName = pAccessApp.Forms(strFormName)
        With frmName
            For Each tmpCtlOLD In .Controls
                With tmpCtlOLD
                    If .ControlType = Microsoft.Office.Interop.Access.AcControlType.acPageBreak Then 'Invisible control
                        sngOrigTopVal = .Top
                        sngArrTops(UBound(sngArrTops)) = sngOrigTopVal
                        ReDim Preserve sngArrTops(UBound(sngArrTops) + 1)
                    End If
                End With
            Next tmpCtlOLD


            'now,create the new form
            'create the form again to hold the control transfer
            newObj = pAccessApp.CreateForm(, strFormName)
            ' The generated name is the target of every CreateControl call below and is the name
            ' saved and reported at the end.
            strNewFormName = newObj.Name
            'now add a tab control to the new empty form frmNew

            tmpCtlOLD = pAccessApp.CreateControl(newObj.Name, Microsoft.Office.Interop.Access.AcControlType.acTabCtl) '-- the tab control

            tmpCtlOLD.Top = 0 'Always create the tab control at the top
            'Then, open the previously converted form ( strFormName ) in design mode!

            pAccessApp.DoCmd.OpenForm(strFormName, Microsoft.Office.Interop.Access.AcFormView.acDesign)
            frmName = pAccessApp.Forms(strFormName)

            ' Same band loop as CreateNewForm, one pass per page-break slot plus the trailing 0,
            ' but every pass adds to the same new form, and the detail controls of pass n go to
            ' page Page n+1.
            For intCounter = 0 To UBound(sngArrTops)
                intFormCtr = intCounter

                strTmp = strNewFormName
                If intCounter = 0 Then
                    strFinalName = strTmp
                End If

                ' On the first pass only, the new form's total section height is capped as in
                ' CreateNewForm and the source form is fetched again from pAccessApp.Forms.
                If intCounter = 0 Then
                    If pAccessApp.CurrentDb.Version > 3 Then
                        newObj.HasModule = True
                    End If
                    sngHeight = newObj.Section(1).Height + newObj.Section(3).Height + newObj.Section(0).Height + newObj.Section(4).Height + newObj.Section(2).Height
                    If sngHeight > MAX_VB_FORM_HEIGHT Then
                        newObj.Section(0).Height = MAX_VB_FORM_HEIGHT - newObj.Section(1).Height - newObj.Section(3).Height - newObj.Section(4).Height - newObj.Section(2).Height
                    End If
                    'set the tab control to the top
                    tmpCtlNEW = tmpCtlOLD
                    tmpCtlNEW.Top = 0
                    'now open the original form in design mode
                    'so its controls can be copied onto the tab control pages..
                    pAccessApp.DoCmd.OpenForm(strFormName, Microsoft.Office.Interop.Access.AcFormView.acDesign)
                    frmName = pAccessApp.Forms(strFormName)
                End If

                For Each tmpCtlOLD In frmName.Controls
                    With tmpCtlOLD
                        If .ControlType <> Microsoft.Office.Interop.Access.AcControlType.acPageBreak Then
                            strNewName = .Parent.Name
                            strClientName = .Name
                            intType = .ControlType
                            intSctn = .Section
                            sngHeight = .Height
                            sngNewLeftVal = .Left
                            ' 300 is added to every source Top before banding, so the band tests
                            ' compare these raised tops with the unraised page-break tops.
                            sngOrigTopVal = .Top + 300
                            sngOrigWidthVal = .Width


                            ReDim arrPropNm(i)
                            ReDim arrPropVal(i)


                            intPropCount = .Properties.Count
                            For i = 0 To intPropCount - 1
                                Dim pname As Object
                                pname = tmpCtlOLD.Properties(i)
                                strPropNm = pname.Name

                                arrPropNm(i) = strPropNm
                                arrPropVal(i) = tmpCtlOLD.Properties(i)

                                ReDim Preserve arrPropNm(UBound(arrPropNm) + 1)
                                ReDim Preserve arrPropVal(UBound(arrPropVal) + 1)
                            Next i

                            'Continue with the creation of the form here...
                            Select Case intCounter
                                Case 0
                                    sngTop = sngArrTops(intFormCtr)
                                    If sngOrigTopVal < sngTop Then
                                        If intSctn = 0 Then
                                            sngOrigTopVal = IIf(sngOrigTopVal - sngTop < 0, sngOrigTopVal, sngOrigTopVal - sngTop)
                                            ' LTrim removes the leading space that Str puts before
                                            ' a positive number, so the page name reads Page1
                                            ' rather than Page 1.
                                            tmpCtlNEW = pAccessApp.CreateControl(strTmp, intType, 0, "Page" & LTrim(Str(intFormCtr + 1)), , sngNewLeftVal, sngOrigTopVal, sngOrigWidthVal, sngHeight)
                                        Else
                                            tmpCtlNEW = pAccessApp.CreateControl(strTmp, intType, intSctn, strNewName, , sngNewLeftVal, sngOrigTopVal, sngOrigWidthVal, sngHeight)
                                        End If
                                        With tmpCtlNEW
                                            If intType = Microsoft.Office.Interop.Access.AcControlType.acCustomControl Or intType = Microsoft.Office.Interop.Access.AcControlType.acObjectFrame Then
                                                newObj(.Name).OleData = frmName(strClientName).OleData
                                                .Properties("Top") = sngOrigTopVal
                                            Else
                                                For i = 0 To UBound(arrPropVal)
                                                    strPropNm = .Properties(i).Name
                                                    If strPropNm = arrPropNm(i) Then
                                                        Select Case strPropNm
                                                            Case "EventProcPrefix", "ControlType", "Section", "PictureData", "ObjectPalette", "LpOleObject", "ObjectVerbsCount", "Action", "OLEType", "Text", "SelText", "SelStart", "SelLength", "InSelection", "ListCount", "Item"

                                                            Case "Top"
                                                                If intType <> Microsoft.Office.Interop.Access.AcControlType.acLabel Then
                                                                    ' Labels keep the source Top as text. Other controls
                                                                    ' get the raised Top in the detail section and the
                                                                    ' unraised one elsewhere, and this label exception
                                                                    ' exists only in the first band.
                                                                    .Properties(i) = IIf(intSctn = 0, sngOrigTopVal, sngOrigTopVal - 300)
                                                                Else
                                                                    .Properties(i) = arrPropVal(i).ToString
                                                                End If

                                                            Case Else
                                                                .Properties(i) = arrPropVal(i).ToString
                                                        End Select
                                                    End If
                                                Next i
                                            End If
                                        End With
                                    End If
                                Case Else
                                    intPrevTop = intCounter
                                    sngTop = sngArrTops(intPrevTop)
                                    If sngTop Then
                                        sngPrevTop = sngArrTops(intPrevTop - 1)
                                        If sngOrigTopVal >= sngPrevTop And sngOrigTopVal < sngTop Then
                                            If intSctn = 0 Then
                                                sngOrigTopVal = IIf(sngOrigTopVal - sngPrevTop < 0, sngOrigTopVal, sngOrigTopVal - sngPrevTop)
                                                tmpCtlNEW = pAccessApp.CreateControl(strTmp, intType, 0, "Page" & LTrim(Str(intPrevTop + 1)), , sngNewLeftVal, sngOrigTopVal, sngOrigWidthVal, sngHeight)
                                            Else
                                                tmpCtlNEW = pAccessApp.CreateControl(strTmp, intType, intSctn, strNewName, , sngNewLeftVal, sngOrigTopVal, sngOrigWidthVal, sngHeight)
                                            End If
                                            With tmpCtlNEW
                                                If intType = Microsoft.Office.Interop.Access.AcControlType.acCustomControl Or intType = Microsoft.Office.Interop.Access.AcControlType.acObjectFrame Then
                                                    newObj(.Name).OleData = frmName(strClientName).OleData
                                                    .Properties("Top") = sngOrigTopVal
                                                Else
                                                    For i = 0 To UBound(arrPropVal)
                                                        strPropNm = .Properties(i).Name
                                                        If strPropNm = arrPropNm(i).ToString Then
                                                            Select Case strPropNm
                                                                Case "EventProcPrefix", "ControlType", "Section", "PictureData", "ObjectPalette", "LpOleObject", "ObjectVerbsCount", "Action", "OLEType", "Text", "SelText", "SelStart", "SelLength", "InSelection", "ListCount", "Item"

                                                                Case "Top"
                                                                    .Properties(i) = IIf(intSctn = 0, sngOrigTopVal, sngOrigTopVal - 300)

                                                                Case Else
                                                                    .Properties(i) = arrPropVal(i).ToString
                                                            End Select
                                                        End If
                                                    Next i
                                                End If
                                            End With
                                        End If
                                    Else
                                        sngPrevTop = sngArrTops(intPrevTop - 1)
                                        If sngOrigTopVal >= sngPrevTop Then
                                            If intSctn = 0 Then
                                                sngOrigTopVal = IIf(sngOrigTopVal - sngPrevTop < 0, sngOrigTopVal, sngOrigTopVal - sngPrevTop)
                                                tmpCtlNEW = pAccessApp.CreateControl(strTmp, intType, 0, "Page" & LTrim(Str(intFormCtr + 1)), , sngNewLeftVal, sngOrigTopVal, sngOrigWidthVal, sngHeight)
                                            Else
                                                tmpCtlNEW = pAccessApp.CreateControl(strTmp, intType, intSctn, strNewName, , sngNewLeftVal, sngOrigTopVal, sngOrigWidthVal, sngHeight)
                                            End If

                                            With tmpCtlNEW
                                                If intType = Microsoft.Office.Interop.Access.AcControlType.acCustomControl Or intType = Microsoft.Office.Interop.Access.AcControlType.acObjectFrame Then
                                                    newObj(.Name).OleData = frmName(strClientName).OleData
                                                    .Properties("Top") = sngOrigTopVal
                                                Else
                                                    For i = 0 To UBound(arrPropVal)
                                                        strPropNm = .Properties(i).Name
                                                        If strPropNm = arrPropNm(i).ToString Then
                                                            Select Case strPropNm
                                                                Case "EventProcPrefix", "ControlType", "Section", "PictureData", "ObjectPalette", "LpOleObject", "ObjectVerbsCount", "Action", "OLEType", "Text", "SelText", "SelStart", "SelLength", "InSelection", "ListCount", "Item"

                                                                Case "Top"
                                                                    .Properties(i) = IIf(intSctn = 0, sngOrigTopVal, sngOrigTopVal - 300)

                                                                Case Else
                                                                    .Properties(i) = arrPropVal(i).ToString
                                                            End Select
                                                        End If
                                                    Next i
                                                End If
                                            End With
                                        End If
                                    End If
                            End Select
                        End If
                    End With
                Next tmpCtlOLD

            Next intCounter
        End With


        ' Only strTmp, the single new tabbed form, is saved and closed here; the source form is
        ' left open in design view.
        pAccessApp.DoCmd.Close(Microsoft.Office.Interop.Access.AcObjectType.acForm, strTmp, Microsoft.Office.Interop.Access.AcCloseSave.acSaveYes)


        If blnMessage Then
            MsgBox("Successfully created a new Tabbed Form named " & strTmp & ".", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, APP_NAME)
        End If

        frmName = Nothing
        newObj = Nothing


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub

PROC_ERR:
        Select Case Err.Number
            Case 438, 2100, 2101, 2104, 2110, 2113, 2125, 2135, 2167, 2184, 2185, 2186, 2187, 2192, 2196, 2220, 2448, 2462, 2467, 2480, 2771, 7751, 7766, 7777 'Trap for the Property is read-only runtime error
                Resume Next

            Case Else
                MsgBox("CreateNewFormInTab() - Error #" & Err.Number & " Property Name = " & strPropNm & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Create New Form")
                Resume Next

        End Select

    End Sub

	''' <summary>
	''' Counts visible report sections by probing indexes 0 to 12. A missing section raises 2462,
	''' which is resumed past, and any other error ends the count. An even count is made odd by
	''' adding 1, so 4 visible sections give 5 and 0 gives 1.
	''' </summary>
	Public Function CountReportSections(ByRef rpt As Object) As Short

		Dim sngSects As Short
		Dim sngCounter As Short
		Dim intErr As Integer

		On Error GoTo PROC_ERR

		sngSects = 0
		sngCounter = 0
		Do
			intErr = 0
			If rpt.Section(sngCounter).Visible Then
				Select Case intErr
					Case 2462
					Case Else
						sngSects = sngSects + 1
				End Select
			End If
			sngCounter = sngCounter + 1

		Loop While sngCounter <= 12

PROC_EXIT:
		CountReportSections = IIf(sngSects Mod 2 = 0, sngSects + 1, sngSects)
		Exit Function

PROC_ERR:
		intErr = Err.Number
		Select Case Err.Number
			Case 2462
				Resume Next
			Case Else
		End Select

		GoTo PROC_EXIT

	End Function

	''' <summary>
	''' Counts grouping levels 0 to 8 that have a ControlSource and a group header, a footer or
	''' both; both branches add one, so a level with both counts once. Error 2464 returns the count
	''' so far, and the report is closed only when all nine levels were read.
	''' </summary>
	Public Function CountReportGroups(ByRef rpt As Object) As Short

		Dim intNumGroups As Short
		Dim intCounter As Short

		On Error GoTo PROC_ERR

		intCounter = 0
		intNumGroups = 0
		Do
			With rpt
				If .GroupLevel(intCounter).ControlSource <> "" Then
					If .GroupLevel(intCounter).GroupHeader And .GroupLevel(intCounter).GroupFooter Then 'both header and footer exist
						intNumGroups = intNumGroups + 1
					Else
						If .GroupLevel(intCounter).GroupHeader Or .GroupLevel(intCounter).GroupFooter Then
							intNumGroups = intNumGroups + 1
						End If
					End If
				End If
			End With
			intCounter = intCounter + 1
		Loop While intCounter <= 8

		rpt.Close()

PROC_EXIT:
		CountReportGroups = intNumGroups

		Exit Function

PROC_ERR:

		Select Case Err.Number
			Case 2464 ' The GroupLevel collection is not supported until you add a sorting and grouping level
				CountReportGroups = intNumGroups
				Exit Function
		End Select

	End Function

	''' <summary>
	''' Stores the ControlSource of grouping levels 0 to 8 in parrGroupNames at the index equal to
	''' the level, growing the array by one after each store. The array is reset to two slots on
	''' every call, and error 2464 ends the scan keeping what was stored.
	''' </summary>
	Public Sub GetReportGroupNames(ByRef rpt As Microsoft.Office.Interop.Access.Report)

		ReDim parrGroupNames(1)

		On Error GoTo PROC_ERR

		Dim intCounter As Short

		intCounter = 0
		Do
			With rpt
				If .GroupLevel(intCounter).ControlSource <> "" Then
					parrGroupNames(intCounter) = .GroupLevel(intCounter).ControlSource
					ReDim Preserve parrGroupNames(UBound(parrGroupNames) + 1)
				End If
			End With
			intCounter = intCounter + 1
		Loop While intCounter <= 8

PROC_EXIT:
		Exit Sub

PROC_ERR:
		Select Case Err.Number
			Case 2464
				Exit Sub
		End Select

	End Sub

	''' <summary>
	''' Computes a margin in twips that centres the report on a DEF_RPT_WIDTH page. A report at
	''' least that wide is treated as RPT_PRN_WIDTH wide, giving (12240 - 11520) \ 2 = 360. A
	''' narrower one gets half the free width, so 10080 gives 1080, and a gap of 1 or 2 gives 0.
	''' </summary>
	Public Function GetReportMargin(ByRef rpt As Microsoft.Office.Interop.Access.Report) As Short

		Dim sngWidth, sngMargin As Short

		sngWidth = 0
		sngMargin = 0

		sngWidth = rpt.Width

		If sngWidth >= DEF_RPT_WIDTH Then
			sngWidth = RPT_PRN_WIDTH
			sngMargin = (DEF_RPT_WIDTH - sngWidth) \ 2
		Else
			sngMargin = DEF_RPT_WIDTH - sngWidth
			If sngMargin <= 2 Then
				sngMargin = 0
			Else
				sngMargin = (DEF_RPT_WIDTH - sngWidth) \ 2
			End If
		End If

		GetReportMargin = sngMargin

	End Function

	''' <summary>
	''' Collects table names from the SQL into parrRecordsets from index 0: the word after each
	''' FROM, then the word after each JOIN with opening parentheses turned into spaces and square
	''' brackets stripped. SELECT * FROM Orders INNER JOIN Customers ON ... stores Orders and
	''' Customers and returns 2. Searches are binary, so lower-case keywords are not found.
	''' </summary>
	Public Function GetSQLRecordsetInfo(ByRef strSQL As String) As Short

		Dim iSrcFlds, iCharPos, iCharPos2, iX, iY, iSpacePos, iNumJoins, intCtr As Short
		Dim iCommaPos, iOrigCharSetPos, iTempCharSetPos As Short
		Dim strTemp, strTable As String

		ReDim parrRecordsets(1)

		On Error GoTo PROC_ERR

		' Purpose: Loops through strSQL for all instances of a recordset/table name
		'		   and places the rs/table names in the parrRecordsets array for dis/enabling
		'		   the proper Add code IFs are in the _Click() procedures each form.

		iSrcFlds = UBound(parrRecordsets) - 1
		iNumJoins = 0

		iOrigCharSetPos = 1

		For iCharPos = 1 To Len(strSQL)
			' InStr returns 0 when no FROM remains, which becomes 5; once the search start has
			' moved past 5 that fails the test and nothing more is added. Each name runs from
			' after FROM and one space up to the next space.
			iTempCharSetPos = InStr(iOrigCharSetPos, strSQL, "FROM", CompareMethod.Binary) + 5
			If iTempCharSetPos > iOrigCharSetPos Then
				iOrigCharSetPos = InStr(iTempCharSetPos, strSQL, " ", CompareMethod.Binary)
				parrRecordsets(intCtr) = Mid(strSQL, iTempCharSetPos, iOrigCharSetPos - iTempCharSetPos)
				ReDim Preserve parrRecordsets(UBound(parrRecordsets) + 1)
				intCtr = intCtr + 1
			End If
		Next iCharPos

		' Joins
		For iCharPos = iOrigCharSetPos To Len(strSQL)
			' The JOIN scan continues from where the FROM scan stopped and exits at the first
			' search that finds no further JOIN.
			iTempCharSetPos = InStr(iOrigCharSetPos, strSQL, "JOIN", CompareMethod.Binary) + 5
			If iTempCharSetPos > iOrigCharSetPos Then
				iOrigCharSetPos = InStr(iTempCharSetPos, strSQL, " ", CompareMethod.Binary)
				' Found a recordset/table join partner so get it and chk it for "(" char
				strTable = Mid(strSQL, iTempCharSetPos, iOrigCharSetPos - iTempCharSetPos)

				' Remove any left parentheses encountered eg. (tblEmployees
				iX = 1

				For iCharPos2 = iX To Len(strTable)
					iCommaPos = InStr(iX, strTable, "(", CompareMethod.Binary)
					If iCommaPos Then
						Mid(strTable, iCommaPos, 1) = " "
						iX = iCommaPos
					Else
						Exit For
					End If
				Next iCharPos2

				strTable = Microsoft.VisualBasic.Trim(strTable)

				' Ensure that ONLY the recordset/table name gets returned
				If Microsoft.VisualBasic.Left(strTable, 1) = "[" Then
					' For a bracketed name the text is read again from the SQL up to and including
					' the closing ], so a name containing spaces stays whole; the brackets are
					' removed next.
					iOrigCharSetPos = InStr(iTempCharSetPos, strSQL, "]", CompareMethod.Binary) + 1
					strTable = Mid(strSQL, iTempCharSetPos, iOrigCharSetPos - iTempCharSetPos)
				End If

				If Microsoft.VisualBasic.Left(strTable, 1) = "[" Then
					strTable = Mid(strTable, 2, Len(strTable) - 2)
				End If

				parrRecordsets(intCtr) = strTable
				ReDim Preserve parrRecordsets(UBound(parrRecordsets) + 1)
				intCtr = intCtr + 1
			Else
				Exit For
			End If
		Next iCharPos

		' parrRecordsets starts with two slots and grows by one per name, so its upper bound minus
		' one is the number stored.
		GetSQLRecordsetInfo = UBound(parrRecordsets) - 1

PROC_EXIT:
		Exit Function

PROC_ERR:
		MsgBox("GetSQLRecordsetInfo() - Error #" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, APP_NAME)
		Resume Next

	End Function

	''' <summary>
	''' Reads the fields of a fixed saved query and, for each relation in the current database, the
	''' first field's properties in its table and foreign table and the relation's own fields. On
	''' Error Resume Next skips every failure, so problems only appear through the DBEngine.Errors
	''' messages at the end.
	''' </summary>
	Public Sub RelationX()
		On Error Resume Next
		Dim rel' as Relation
		Dim fld As Object 'as dao.field
		Dim prp As Object 'as Property
		Dim dbs As Object 'as dao.database
		Dim rst As Object 'as dao.recordset
		Dim errDAO As dao.Error
		dbs = UpgradeSupport.AccessApplication_definst.CurrentDb()
		rst = dbs.OpenRecordset("Products by Category")

		For Each fld In rst.Fields
			With fld
			End With
		Next fld
		rst.Close()

		For Each rel In dbs.Relations
			With rel

				rst = dbs.OpenRecordset(.Table)
				For Each fld In rst.Fields
					With fld
						For Each prp In .Properties
							With prp
							End With
						Next prp
					End With
					Exit For
				Next fld
				rst.Close()

				rst = dbs.OpenRecordset(.ForeignTable)

				For Each fld In rst.Fields
					With fld
						For Each prp In .Properties
							With prp
							End With
						Next prp
					End With
					Exit For
				Next fld
				rst.Close()

				For Each fld In .Fields
					With fld
					End With
				Next fld
			End With
		Next rel
		'Loop For all relations

		If UpgradeSupport.AccessApplication_definst.DBEngine.Errors.Count > 0 Then
			' DBEngine.Errors holds the errors of the most recent DAO operation; one message box
			' is shown for each.
			For Each errDAO In UpgradeSupport.AccessApplication_definst.DBEngine.Errors
				MsgBox("Error number: " & errDAO.Number & vbCr & errDAO.Description)
			Next
		End If
	End Sub


	''' <summary>
	''' Walks the properties of every field of the relations whose foreign table is Products; a
	''' property that cannot be read sends control to the handler, which stores the error number and
	''' resumes at the next statement.
	''' </summary>
	Public Sub testx()

		Dim errDAO As Object 'dao.Error
		Dim rel As Object 'dao.Relation
		Dim Fld As Object 'dao.Field
		Dim prp As Object 'Property
		Dim dbs As dao.Database

		Dim errNum As Integer 'tmp var declared for error handling
		' Loop through the Relations collection
		' of the current database and compare the
		' name of each relation to "CustomerOrder"
		On Error GoTo ERR_RETRIEVEPROPERTY
		dbs = UpgradeSupport.AccessApplication_definst.CurrentDb()
		For Each rel In dbs.Relations
			With rel
				If .ForeignTable = "Products" Then
					' Retrieve its Properties collection
					' for the ForeignTable field


					For Each Fld In .Fields
						For Each prp In Fld.Properties

							If errNum = 3219 Then
							End If
						Next prp
					Next Fld

					' If the property cannot be retrieved
					' and the error is 3219, then display
					' a different message. If the error is
					' some other error, then force the
					' error to be handled by the routine's
					' error handler.
				End If
			End With
		Next rel
		Exit Sub

ERR_RETRIEVEPROPERTY:
		errNum = Err.Number
		Resume Next

	End Sub

	''' <summary>
	''' Opens a fixed report in design view and counts grouping levels 0 to 8 that have a
	''' ControlSource and a group header; unlike CountReportGroups, a footer alone does not count.
	''' </summary>
	Public Function CountRptGroups() As Short

		Dim intCounter As Short
		Dim intNumGroups As Short
		Dim rpt As Microsoft.Office.Interop.Access.Report

		On Error GoTo PROC_ERR

		UpgradeSupport.AccessApplication_definst.DoCmd.OpenReport("Products By Category", Microsoft.Office.Interop.Access.AcView.acViewDesign)

		rpt = UpgradeSupport.AccessApplication_definst.Reports("Products By Category")

		intNumGroups = 0
		intCounter = 0
		Do
			With rpt
				If .GroupLevel(intCounter).ControlSource <> "" Then
					If .GroupLevel(intCounter).GroupHeader Then
						intNumGroups = intNumGroups + 1
					End If
				End If
			End With
			intCounter = intCounter + 1
		Loop While intCounter <= 8
		rpt.Close()
		rpt = Nothing

PROC_EXIT:
		CountRptGroups = intNumGroups
		UpgradeSupport.AccessApplication_definst.DoCmd.Close(Microsoft.Office.Interop.Access.AcObjectType.acReport, "Products By Category")

		Exit Function

PROC_ERR:
		Select Case Err.Number
			Case 2464 'This object is missing
				CountRptGroups = intNumGroups
				Exit Function
		End Select

	End Function

	Public Sub ReportTest()

		Dim intGrpCtr, newCount, sngErrCode, intCounter, arrSettings As Short
		Dim Prop, rpt As Object
		Dim propsCol As Object

		rpt = pAccessApp.Reports("rptcustomerorderdetails")
		newCount = 0
		On Error GoTo ERR_PROCESS
		intGrpCtr = 0

		' The loop has no exit condition. When a GroupLevel lookup raises 2464, the handler
		' records it in sngErrCode and resumes, the next property pass sees that code and jumps to
		' PROC_EXIT, and newCount becomes one less than the level index reached.
		Do
			propsCol = rpt.GroupLevel(intGrpCtr).Properties
			For Each Prop In propsCol
				If sngErrCode <> 2464 Then
					With Prop
						If .Name = "ControlSource" Then
						End If
					End With
				Else
					GoTo PROC_EXIT
				End If
			Next

			intGrpCtr = intGrpCtr + 1
		Loop
PROC_EXIT:
		newCount = intGrpCtr - 1
		rpt.Close()
		rpt = Nothing

		Exit Sub

ERR_PROCESS:
		sngErrCode = Err.Number

		Select Case Err.Number
			Case 2464 'This object is missing
				Resume Next
		End Select

	End Sub

	''' <summary>
	''' Counts passes over section indexes 0 to 8, stepping over 2 and 5 by advancing the loop
	''' variable, so the passes cover 0, 1, 3, 4, 6, 7 and 8 and newCntr ends at 8; nothing outside
	''' the routine is changed.
	''' </summary>
	Public Sub InsertReportSection()
		' Inserts the Page Header/Footer Report Header/Footer sections during the conversion process.

		Dim intLoopCtr As Short
		Dim newCntr As Short

		newCntr = 1

		For intLoopCtr = 0 To 8

			If intLoopCtr = 2 Then

				intLoopCtr = intLoopCtr + 1

			ElseIf intLoopCtr = 5 Then

				intLoopCtr = intLoopCtr + 1

			End If

			newCntr = newCntr + 1

		Next intLoopCtr

	End Sub

	''' <summary>
	''' Records each field's SourceTable whenever it differs from the previous field's, skipping
	''' empty ones, and returns how many were recorded. Only adjacent repeats collapse: fields from
	''' A, A, B give 2, and A, B, A give 3. On Error Resume Next means a failing open or field read
	''' is skipped rather than reported.
	''' </summary>
	Public Function GetRecordsetSrcTables(ByRef strRecordset As String) As Short

		Dim db As dao.Database
		Dim rs As dao.Recordset
		Dim fld As dao.Field
		Dim intTmp, x As Short
		Dim strTemp, strOldTbl As String
		Dim arrTmp() As String

		Dim errDAO As Object

		strOldTbl = ""
		intTmp = 0

		ReDim arrTmp(1)

		On Error Resume Next
		db = pAccessApp.CurrentDb()


		rs = db.OpenRecordset(strRecordset, dao.RecordsetTypeEnum.dbOpenSnapshot)

		For Each fld In rs.Fields
			With fld
				If .SourceTable <> strOldTbl Then
					strOldTbl = .SourceTable
					If strOldTbl <> "" Then
						arrTmp(intTmp) = strOldTbl
						ReDim Preserve arrTmp(UBound(arrTmp) + 1)
						intTmp = intTmp + 1
					End If
				End If
			End With
		Next fld

		rs.Close()

		For x = 0 To UBound(arrTmp) - 1
			' Do nuffin' right now
		Next x

		GetRecordsetSrcTables = UBound(arrTmp) - 1

	End Function


	''' <summary>
	''' The form must already be open, since pAccessApp.Forms holds only open forms; the result
	''' becomes True at the first page-break control and stays False when there is none.
	''' </summary>
	Public Function ChkForMultiPageForm(ByRef strFormName As String) As Boolean

		Dim tmp As Object
		Dim ctl As Object

		tmp = pAccessApp.Forms(strFormName)
		With tmp
			' A multi-page form must contain a page break, so just loop thru the controls collection
			' and chk against the page break ctltype...

			' Break out of the collection loop immediately if we find the
			' ctltype

			For Each ctl In .Controls
				With ctl
					If .ControlType = Microsoft.Office.Interop.Access.AcControlType.acPageBreak Then
						ChkForMultiPageForm = True
						Exit For
					End If
				End With
			Next
		End With
	End Function

	''' <summary>
	''' Gives each parameter of the QueryDef a placeholder chosen by type: today's date for dates, 0
	''' for numeric, Boolean and GUID types, an empty string for text and binary types, and the
	''' current date and time for time types. Parameters of other types are left as they are.
	''' </summary>
	Public Sub GetQueryParams(ByRef qdf As dao.QueryDef)
		' http://msdn.microsoft.com/en-us/library/aa263535(v=vs.60).aspx
		Dim prm As dao.Parameter

		On Error GoTo PROC_ERR

		With qdf
			If .Parameters.Count > 0 Then
				For Each prm In .Parameters
					With prm
						Select Case .Type
							Case dao.DataTypeEnum.dbDate
								.Value = Today
							Case dao.DataTypeEnum.dbBoolean, dao.DataTypeEnum.dbByte, dao.DataTypeEnum.dbCurrency, dao.DataTypeEnum.dbDecimal, dao.DataTypeEnum.dbDouble, dao.DataTypeEnum.dbGUID, dao.DataTypeEnum.dbInteger, dao.DataTypeEnum.dbLong, dao.DataTypeEnum.dbNumeric
								.Value = 0
							Case dao.DataTypeEnum.dbChar, dao.DataTypeEnum.dbMemo, dao.DataTypeEnum.dbText, dao.DataTypeEnum.dbVarBinary
								.Value = ""
							Case dao.DataTypeEnum.dbTime, dao.DataTypeEnum.dbTimeStamp
								.Value = Now()
						End Select
					End With
				Next
			End If
		End With

PROC_EXIT:
		Exit Sub

PROC_ERR:
		Select Case Err.Number
			' These four errors end the routine silently; any other is shown and execution resumes
			' at the next statement, so the remaining parameters still get values.
			Case 91, 92, 3044, 3078 ' Variable is not defined, BKM Addr. is wrong, Path is not accessible, The object was deleted by another user
				Exit Sub
			Case Else
		End Select

		MsgBox("GetQueryParams() - Error #" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, APP_NAME)
		Resume Next

	End Sub

	''' <summary>
	''' Returns the largest element, starting from element 0 so that all-negative arrays work; {3,
	''' 9, 4} gives 9. The array must have at least one element, since element 0 is read first.
	''' </summary>
	Public Function GetMaxNum(ByRef intArrNums() As Short) As Short

		Dim intCounter, intMaxHeight As Short

		intMaxHeight = intArrNums(0)

		For intCounter = 0 To UBound(intArrNums)
			If intArrNums(intCounter) > intMaxHeight Then
				intMaxHeight = intArrNums(intCounter)
			End If
		Next intCounter

		GetMaxNum = intMaxHeight

	End Function

	''' <summary>
	''' Uses FindExecutable on ReadMe.htm in the application folder to find the program registered
	''' for that file type, then starts that program through ShellExecute with VALROREL_URL as its
	''' argument.
	''' </summary>
	Public Sub OpenBrowser(ByRef lngHwnd As Integer)

		Dim result As Integer
		Dim hBrowser As String
		Dim strHelp As New VB6.FixedLengthString(MAX_PATH)

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		hBrowser = My.Application.Info.DirectoryPath & "\ReadMe.htm"

		strHelp.Value = Space(MAX_PATH)

		result = FindExecutable(hBrowser, "", strHelp.Value)

		' FindExecutable returns 31 when no program is associated and a value above 32 on success;
		' ShellExecute follows the same rule, and every failure shows the same message.
		If result = 31 Then
			MsgBox("Unable to access the MireTro website.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, APP_NAME)
		Else
			If result > 32 Then
				result = ShellExecute(lngHwnd, "open", strHelp.Value, VALROREL_URL, vbNullString, SW_SHOWNORMAL)
				If result <= 32 Or IsNothing(strHelp.Value) Then
					MsgBox("Unable to access the MireTro website.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, APP_NAME)
				End If
			Else
				MsgBox("Unable to access the MireTro website.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, APP_NAME)
			End If
		End If

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Sub

	''' <summary>
	''' Returns a running instance of the automation server named by strProgID if there is one,
	''' otherwise a newly created one; if both fail, the error is suppressed and Nothing is
	''' returned.
	''' </summary>
	Public Function StartOfficeApp(ByRef strProgID As String) As Object

		Dim objAppObj As Object

		On Error Resume Next

		' See if the requested application object is
		' already running, if so, get the object reference.
		objAppObj = GetObject(, strProgID)

		' Resume Next leaves Err set by a failing GetObject, and that is what this test reads.
		If Err.Number <> 0 Then
			' That application isn't running, so start
			' another incarnation of it.
			objAppObj = CreateObject(strProgID)
		End If

		' Now just return the Application object from
		' whichever incarnation, new or not, we are
		' dealing with.
		StartOfficeApp = objAppObj

	End Function

	''' <summary>
	''' Runs the query and returns the first column of the last row read as text, or an empty string
	''' when there are no rows. Reading stops early at the first row whose first column is empty,
	''' and that empty value is returned. Closing the reader also closes the connection through
	''' CommandBehavior.CloseConnection.
	''' </summary>
	Public Function CreateMyOleDbDataReader(ByVal mySelectQuery As String, ByVal myConnectionString As String, ByVal strControlVal As String) As String
		Dim myOleDbConnection As New OleDb.OleDbConnection(myConnectionString)
		Dim myOleDbCommand As New OleDb.OleDbCommand(mySelectQuery, myOleDbConnection)
		Dim myOleDbDataReader As OleDb.OleDbDataReader
		Dim strBuildStr As String = ""

		Try
			myOleDbConnection.Open()
		Catch ex As OleDb.OleDbException
			' Handle the error.
		Catch ex As System.InvalidOperationException
			' Handle the error.
		End Try

		' Failures of Open are caught and ignored above, so if the connection did not open,
		' ExecuteReader raises to the caller.
		myOleDbDataReader = myOleDbCommand.ExecuteReader(CommandBehavior.CloseConnection)

		If myOleDbDataReader.HasRows Then
			While myOleDbDataReader.Read()
				strBuildStr = myOleDbDataReader.Item(0).ToString()
				If Len(strBuildStr) = 0 Then
					Exit While
				End If
			End While
		End If

		myOleDbDataReader.Close()

		CreateMyOleDbDataReader = strBuildStr

	End Function


	''' <summary>
	''' Finds a field of the form object's class by name, ignoring letter case and whether it is
	''' public or private, and returns its current value, normally the control it holds. A name with
	''' no matching instance field returns Nothing.
	''' </summary>
	Function GetControlByName(ByVal formObj As Object, ByVal Name As String) As Object

		Dim myFld As System.Reflection.FieldInfo
		Dim myFormType As Type
		Dim myControlRef As Object
		Dim myAttributes As System.Reflection.BindingFlags

		myFormType = formObj.GetType

		myAttributes = Reflection.BindingFlags.IgnoreCase Or _
			   System.Reflection.BindingFlags.NonPublic Or _
			   System.Reflection.BindingFlags.Instance Or _
			   System.Reflection.BindingFlags.Public

		myFld = myFormType.GetField(Name, myAttributes)
		If myFld Is Nothing Then
			Return Nothing
		End If

		myControlRef = myFld.GetValue(formObj)
		Return myControlRef

	End Function

End Module
