' Writes an MSBuild project file (.vbproj) for the converted code into mstrVbDestDir, one line at
' a time through file number 1. The root namespace and startup object come from the converted form
' or module name, the project name and the form-name combo box. The compile items come from the
' module-level arrays mstrArrVbMods, mstrArrVbFrms and mstrArrDesigners, which must be filled
' before the call and are erased once the file is written. One On Error handler chooses, by error
' number, whether to skip the failing statement, retry it or report it, so most failures let
' writing go on.
Option Strict Off
Option Explicit On

Partial Friend Class frmObjectConverter
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' strProjName is the project file name with its extension, such as "MyApp.vbproj". It is
    ''' passed ByRef and cut down to the text before its first dot partway through, so the caller's
    ''' variable ends up as "MyApp". pstrCnvFrm, or pstrCnvMod when no form is set, must contain a
    ''' dot for the root name to be derived.
    ''' </summary>
    Public Sub CreateVbProject(ByRef strProjName As String)

        Dim intA As Short
        Dim strVbFrm As String
        Dim strDes As String
        Dim vArr() As String
        Dim strFrm As String
        Dim strMod As String
        Dim strRootName As String
        Dim strStartupObj As String
        Dim blnMatch As Boolean
        Dim intX As Short

        strStartupObj = ""
        strVbFrm = ""
        strDes = ""
        strMod = ""
        strFrm = ""
        blnMatch = False
        intX = 0
        intA = 0

        ' From here on any runtime error jumps to Err_CreateVbProject. Most of its branches resume
        ' at the statement after the one that failed, so a failed assignment leaves its variable
        ' unchanged.
        Err.Clear()
        On Error GoTo Err_CreateVbProject

        ' The converted form name is preferred and the module name is used only when no form is
        ' set. The name is cut at its first dot, so "frmMain.vb" becomes "frmMain".
        If Len(pstrCnvFrm) = 0 Then
            strRootName = Microsoft.VisualBasic.Left(pstrCnvMod, InStr(pstrCnvMod, ".") - 1)
        Else
            strRootName = Microsoft.VisualBasic.Left(pstrCnvFrm, InStr(pstrCnvFrm, ".") - 1)
        End If
        ' The arrays are used from index 1 to UBound - 1, so UBound - 1 = 1 means exactly one form
        ' slot. In that case the converted object's name is kept; otherwise the project file name
        ' is used.
        strRootName = IIf(UBound(mstrArrVbFrms) - 1 = 1, strRootName, strProjName)
        ' "MyApp.vbproj" becomes "MyApp". In the single-form case the value "frmMain" has no dot,
        ' so InStr gives 0 and Left gets -1. That raises error 5, which the handler resumes past,
        ' so strRootName stays "frmMain".
        strRootName = Microsoft.VisualBasic.Left(strRootName, InStr(strRootName, ".") - 1)

        ' Output mode creates the file or overwrites it. If file number 1 is already open, the
        ' handler's error 55 branch closes it and re-runs this FileOpen.
        FileOpen(1, mstrVbDestDir & strProjName, OpenMode.Output)

        PrintLine(1, "<Project DefaultTargets=""Build"" ToolsVersion=""3.5"" xmlns=""http://schemas.microsoft.com/developer/msbuild/2003"">")
        PrintLine(1, "  <PropertyGroup>")
        PrintLine(1, "    <ProjectType>Local</ProjectType>")
        PrintLine(1, "    <ProjectVersion>9.0.30729</ProjectVersion>")
        PrintLine(1, "    <SchemaVersion>2.0</SchemaVersion>")
        ' The ProjectGuid is a fixed literal, so every generated project gets the same GUID.
        PrintLine(1, "    <ProjectGuid>{486C5169-B7F7-478E-9F4D-F34AB0EC1747}</ProjectGuid>")
        PrintLine(1, "    <Configuration Condition="" '$(Configuration)' == '' "">Debug</Configuration>")
        PrintLine(1, "    <Platform Condition="" '$(Platform)' == '' "">AnyCPU</Platform>")
        PrintLine(1, "    <DefaultClientScript>JScript</DefaultClientScript>")
        PrintLine(1, "    <DefaultHTMLPageLayout>Grid</DefaultHTMLPageLayout>")
        PrintLine(1, "    <DefaultTargetSchema>IE50</DefaultTargetSchema>")
        PrintLine(1, "    <DelaySign>false</DelaySign>")
        PrintLine(1, "    <OutputType>WinExe</OutputType>")
        PrintLine(1, "    <OptionCompare>Binary</OptionCompare>")
        PrintLine(1, "    <OptionExplicit>On</OptionExplicit>")
        PrintLine(1, "    <OptionStrict>Off</OptionStrict>")
        ' RootNamespace is written before strProjName is truncated below, but it uses strRootName,
        ' which has already been stripped.
        PrintLine(1, "    <RootNamespace>" & strRootName & "</RootNamespace>")

        strProjName = Microsoft.VisualBasic.Left(strProjName, InStr(strProjName, ".") - 1)

        ' With one form the startup object is project plus root name, for example "MyApp.frmMain".
        If mintNumForms = 1 Then
            PrintLine(1, "    <StartupObject>" & strProjName & "." & strRootName & "</StartupObject>")
        Else
            ' Under Option Strict Off, Or combines the Boolean test with the Integer from Len, and
            ' any nonzero text length makes the condition true. The combo text is therefore used
            ' when there is exactly one form slot or the combo has text; otherwise the root name
            ' is used. IIf evaluates both branches before choosing.
            strStartupObj = IIf(UBound(mstrArrVbFrms) - 1 = 1 Or Len(cboFormNames.Text), cboFormNames.Text, strRootName)
            ' The chosen name goes through ChkObjName before it is written. If error 3270 is
            ' raised in this stretch, the handler puts strRootName into strStartupObj instead.
            strStartupObj = ChkObjName(strStartupObj)
            PrintLine(1, "    <StartupObject>" & strProjName & "." & strStartupObj & "</StartupObject>")
        End If
        PrintLine(1, "    <FileUpgradeFlags></FileUpgradeFlags>")
        ' WindowsFormsWithCustomSubMain disables the VB application framework, so the
        ' StartupObject written above is what the generated program starts from.
        PrintLine(1, "    <MyType>WindowsFormsWithCustomSubMain</MyType>")
        PrintLine(1, "    <UpgradeBackupLocation></UpgradeBackupLocation>")
        PrintLine(1, "    <OldToolsVersion>0.0</OldToolsVersion>")
        PrintLine(1, "    <TargetFrameworkVersion>v3.5</TargetFrameworkVersion>")
        PrintLine(1, "    <PublishUrl>publish\</PublishUrl>")
        PrintLine(1, "    <Install>true</Install>")
        PrintLine(1, "    <InstallFrom>Disk</InstallFrom>")
        PrintLine(1, "    <UpdateEnabled>false</UpdateEnabled>")
        PrintLine(1, "    <UpdateMode>Foreground</UpdateMode>")
        PrintLine(1, "    <UpdateInterval>7</UpdateInterval>")
        PrintLine(1, "    <UpdateIntervalUnits>Days</UpdateIntervalUnits>")
        PrintLine(1, "    <UpdatePeriodically>false</UpdatePeriodically>")
        PrintLine(1, "    <UpdateRequired>false</UpdateRequired>")
        PrintLine(1, "    <MapFileExtensions>true</MapFileExtensions>")
        PrintLine(1, "    <ApplicationRevision>0</ApplicationRevision>")
        PrintLine(1, "    <ApplicationVersion>1.0.0.%2a</ApplicationVersion>")
        PrintLine(1, "    <IsWebBootstrapper>false</IsWebBootstrapper>")
        PrintLine(1, "    <UseApplicationTrust>false</UseApplicationTrust>")
        PrintLine(1, "    <BootstrapperEnabled>true</BootstrapperEnabled>")
        PrintLine(1, "  </PropertyGroup>")
        ' This Debug group and the Release group below differ only in DefineDebug, DebugSymbols
        ' and DebugType.
        PrintLine(1, "    <PropertyGroup Condition="" '$(Configuration)|$(Platform)' == 'Debug|AnyCPU' "">")
        PrintLine(1, "    <OutputPath>bin\</OutputPath>")
        PrintLine(1, "    <BaseAddress>285212672</BaseAddress>")
        PrintLine(1, "    <ConfigurationOverrideFile></ConfigurationOverrideFile>")
        PrintLine(1, "    <DefineConstants>Win32 = True</DefineConstants>")
        PrintLine(1, "    <DefineDebug>true</DefineDebug>")
        PrintLine(1, "    <DefineTrace>true</DefineTrace>")
        PrintLine(1, "    <DebugSymbols>true</DebugSymbols>")
        PrintLine(1, "    <Optimize>false</Optimize>")
        PrintLine(1, "    <RegisterForComInterop>false</RegisterForComInterop>")
        PrintLine(1, "    <RemoveIntegerChecks>false</RemoveIntegerChecks>")
        PrintLine(1, "    <TreatWarningsAsErrors>false</TreatWarningsAsErrors>")
        PrintLine(1, "    <WarningLevel>1</WarningLevel>")
        PrintLine(1, "    <NoWarn>42016,42017,42018,42019,42032</NoWarn>")
        PrintLine(1, "    <DebugType>full</DebugType>")
        PrintLine(1, "  </PropertyGroup>")
        PrintLine(1, "  <PropertyGroup Condition="" '$(Configuration)|$(Platform)' == 'Release|AnyCPU' "">")
        PrintLine(1, "    <OutputPath>bin\</OutputPath>")
        PrintLine(1, "    <BaseAddress>285212672</BaseAddress>")
        PrintLine(1, "    <ConfigurationOverrideFile></ConfigurationOverrideFile>")
        PrintLine(1, "    <DefineConstants>Win32 = True</DefineConstants>")
        PrintLine(1, "    <DefineDebug>false</DefineDebug>")
        PrintLine(1, "    <DefineTrace>true</DefineTrace>")
        PrintLine(1, "    <DebugSymbols>false</DebugSymbols>")
        PrintLine(1, "    <Optimize>false</Optimize>")
        PrintLine(1, "    <RegisterForComInterop>false</RegisterForComInterop>")
        PrintLine(1, "    <RemoveIntegerChecks>false</RemoveIntegerChecks>")
        PrintLine(1, "    <TreatWarningsAsErrors>false</TreatWarningsAsErrors>")
        PrintLine(1, "    <WarningLevel>1</WarningLevel>")
        PrintLine(1, "    <NoWarn>42016,42017,42018,42019,42032</NoWarn>")
        PrintLine(1, "    <DebugType>none</DebugType>")
        PrintLine(1, "  </PropertyGroup>")
        ' The COM references in this group are identified by type-library GUID and major/minor
        ' version. The generated project resolves them only where matching type libraries are
        ' registered.
        PrintLine(1, "  <ItemGroup>")
        PrintLine(1, "    <Reference Include=""Microsoft.VisualBasic.PowerPacks.Vs, Version=9.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"" />")
        PrintLine(1, "    <Reference Include=""Microsoft.VisualBasic.Compatibility"">")
        PrintLine(1, "      <Name>Microsoft.VisualBasic.Compatibility</Name>")
        PrintLine(1, "    </Reference>")
        PrintLine(1, "    <Reference Include=""Microsoft.VisualBasic.Compatibility.Data"">")
        PrintLine(1, "      <Name>Microsoft.VisualBasic.Compatibility.Data</Name>")
        PrintLine(1, "    </Reference>")
        PrintLine(1, "    <Reference Include=""System"">")
        PrintLine(1, "      <Name>System</Name>")
        PrintLine(1, "    </Reference>")
        PrintLine(1, "    <Reference Include=""System.Data"" />")
        PrintLine(1, "    <Reference Include=""System.Deployment"" />")
        PrintLine(1, "    <Reference Include=""System.Design"" >")
        PrintLine(1, "      <Name>System.Design</Name>")
        PrintLine(1, "    </Reference>")
        PrintLine(1, "    <Reference Include=""System.Drawing"">")
        PrintLine(1, "      <Name>System.Drawing</Name>")
        PrintLine(1, "    </Reference>")
        PrintLine(1, "    <Reference Include=""System.Windows.Forms"">")
        PrintLine(1, "      <Name>System.Windows.Forms</Name>")
        PrintLine(1, "    </Reference>")
        PrintLine(1, "    <Reference Include=""System.Xml"">")
        PrintLine(1, "      <Name>System.XML</Name>")
        PrintLine(1, "    </Reference>")
        PrintLine(1, "    <Reference Include=""System.Core"" />")
        PrintLine(1, "    <COMReference Include=""ADODB"">")
        PrintLine(1, "      <Guid>{EF53050B-882E-4776-B643-EDA472E8E3F2}</Guid>")
        PrintLine(1, "      <VersionMajor>2</VersionMajor>")
        PrintLine(1, "      <VersionMinor>7</VersionMinor>")
        PrintLine(1, "      <Lcid>0</Lcid>")
        PrintLine(1, "      <WrapperTool>primary</WrapperTool>")
        PrintLine(1, "    </COMReference>")
        PrintLine(1, "    <COMReference Include=""DAO"">")
        PrintLine(1, "      <Guid>{00025E01-0000-0000-C000-000000000046}</Guid>")
        PrintLine(1, "      <VersionMajor>5</VersionMajor>")
        PrintLine(1, "      <VersionMinor>0</VersionMinor>")
        PrintLine(1, "      <Lcid>0</Lcid>")
        PrintLine(1, "      <WrapperTool>primary</WrapperTool>")
        PrintLine(1, "      <Isolated>False</Isolated>")
        PrintLine(1, "    </COMReference>")
        PrintLine(1, "    <COMReference Include=""Access"">")
        PrintLine(1, "      <Guid>{4AFFC9A0-5F99-101B-AF4E-00AA003F0F07}</Guid>")
        PrintLine(1, "      <VersionMajor>9</VersionMajor>")
        PrintLine(1, "      <VersionMinor>0</VersionMinor>")
        PrintLine(1, "      <Lcid>0</Lcid>")
        PrintLine(1, "      <WrapperTool>tlbimp</WrapperTool>")
        PrintLine(1, "      <Isolated>False</Isolated>")
        PrintLine(1, "    </COMReference>")
        PrintLine(1, "    <COMReference Include=""Access.Dao"">")
        PrintLine(1, "      <Guid>{4AC9E1DA-5BAD-4AC7-86E3-24F4CDCECA28}</Guid>")
        PrintLine(1, "      <VersionMajor>12</VersionMajor>")
        PrintLine(1, "      <VersionMinor>0</VersionMinor>")
        PrintLine(1, "      <Lcid>0</Lcid>")
        PrintLine(1, "      <WrapperTool>primary</WrapperTool>")
        PrintLine(1, "      <Isolated>False</Isolated>")
        PrintLine(1, "    </COMReference>")
        PrintLine(1, "    <COMReference Include=""MSComctlLib"">")
        PrintLine(1, "      <Guid>{831FDD16-0C5C-11D2-A9FC-0000F8754DA1}</Guid>")
        PrintLine(1, "      <VersionMajor>2</VersionMajor>")
        PrintLine(1, "      <VersionMinor>0</VersionMinor>")
        PrintLine(1, "      <Lcid>0</Lcid>")
        PrintLine(1, "      <WrapperTool>primary</WrapperTool>")
        PrintLine(1, "      <Isolated>False</Isolated>")
        PrintLine(1, "    </COMReference>")
        PrintLine(1, "    <COMReference Include=""MSComDlg"">")
        PrintLine(1, "      <Guid>{F9043C88-F6F2-101A-A3C9-08002B2F49FB}</Guid>")
        PrintLine(1, "      <VersionMajor>1</VersionMajor>")
        PrintLine(1, "      <VersionMinor>2</VersionMinor>")
        PrintLine(1, "      <Lcid>0</Lcid>")
        PrintLine(1, "      <WrapperTool>tlbimp</WrapperTool>")
        PrintLine(1, "      <Isolated>False</Isolated>")
        PrintLine(1, "    </COMReference>")
        PrintLine(1, "    <COMReference Include=""MSDATASRC"">")
        PrintLine(1, "      <Guid>{7C0FFAB0-CD84-11D0-949A-00A0C91110ED}</Guid>")
        PrintLine(1, "      <VersionMajor>1</VersionMajor>")
        PrintLine(1, "      <VersionMinor>0</VersionMinor>")
        PrintLine(1, "      <Lcid>0</Lcid>")
        PrintLine(1, "      <WrapperTool>primary</WrapperTool>")
        PrintLine(1, "    </COMReference>")
        PrintLine(1, "    <COMReference Include=""OWC10"">")
        PrintLine(1, "      <Guid>{0002E550-0000-0000-C000-000000000046}</Guid>")
        PrintLine(1, "      <VersionMajor>1</VersionMajor>")
        PrintLine(1, "      <VersionMinor>0</VersionMinor>")
        PrintLine(1, "      <Lcid>0</Lcid>")
        PrintLine(1, "      <WrapperTool>tlbimp</WrapperTool>")
        PrintLine(1, "      <Isolated>False</Isolated>")
        PrintLine(1, "    </COMReference>")
        PrintLine(1, "    <COMReference Include=""stdole"">")
        PrintLine(1, "      <Guid>{00020430-0000-0000-C000-000000000046}</Guid>")
        PrintLine(1, "      <VersionMajor>2</VersionMajor>")
        PrintLine(1, "      <VersionMinor>0</VersionMinor>")
        PrintLine(1, "      <Lcid>0</Lcid>")
        PrintLine(1, "      <WrapperTool>primary</WrapperTool>")
        PrintLine(1, "    </COMReference>")
        PrintLine(1, "    <COMReference Include=""VBIDE"">")
        PrintLine(1, "      <Guid>{0002E157-0000-0000-C000-000000000046}</Guid>")
        PrintLine(1, "      <VersionMajor>5</VersionMajor>")
        PrintLine(1, "      <VersionMinor>3</VersionMinor>")
        PrintLine(1, "      <Lcid>0</Lcid>")
        PrintLine(1, "      <WrapperTool>primary</WrapperTool>")
        PrintLine(1, "      <Isolated>False</Isolated>")
        PrintLine(1, "    </COMReference>")
        PrintLine(1, "    </ItemGroup>")
        PrintLine(1, "    <ItemGroup>")
        ' These are project-level imports, so the converted source files can use these namespaces
        ' without Imports statements.
        PrintLine(1, "      <Import Include=""Microsoft.VisualBasic"" />")
        PrintLine(1, "      <Import Include=""Microsoft.VisualBasic.Compatibility"" />")
        PrintLine(1, "      <Import Include=""System"" />")
        PrintLine(1, "      <Import Include=""System.Collections"" />")
        PrintLine(1, "      <Import Include=""System.Data"" />")
        PrintLine(1, "      <Import Include=""System.Diagnostics"" />")
        PrintLine(1, "      <Import Include=""System.Drawing"" />")
        PrintLine(1, "      <Import Include=""System.Windows.Forms"" />")
        PrintLine(1, "    </ItemGroup>")
        PrintLine(1, "    <ItemGroup>")
        ' Module entries are written only when mblnAddMod is True. Empty slots are skipped, and
        ' slot 0 and the last slot are never read.
        If mblnAddMod = True Then
            For intA = 1 To UBound(mstrArrVbMods) - 1
                strMod = mstrArrVbMods(intA)
                If Len(strMod) = 0 Then
                Else
                    PrintLine(1, "      <Compile Include=""" & strMod & """>")
                    PrintLine(1, "        <SubType>Code</SubType>")
                    PrintLine(1, "      </Compile>")
                End If
            Next
        End If

        ' Designer files and form files are paired by index, so mstrArrDesigners(i) must be the
        ' designer of mstrArrVbFrms(i). mstrArrVbFrms needs at least as many slots as
        ' mstrArrDesigners, and slots with an empty form name are skipped.
        For intA = 1 To UBound(mstrArrDesigners) - 1
            strDes = mstrArrDesigners(intA)
            strVbFrm = mstrArrVbFrms(intA)
            If Len(strVbFrm) Then
                ' Only later slots are searched, so for a repeated form name only the last
                ' occurrence is written. For example, with forms(1) = "A.vb" and forms(2) =
                ' "A.vb", slot 1 is skipped and slot 2 is written together with designers(2).
                For intX = intA + 1 To UBound(mstrArrVbFrms) - 1
                    strFrm = mstrArrVbFrms(intX)
                    If strFrm = strVbFrm Then
                        blnMatch = True
                        Exit For
                    End If
                Next
                If blnMatch = False Then
                    ' DependentUpon ties the designer file to its form file, so the two are
                    ' handled as one form item with the designer nested under it.
                    PrintLine(1, "      <Compile Include=""" & strDes & """>")
                    PrintLine(1, "        <SubType>Code</SubType>")
                    PrintLine(1, "        <DependentUpon>" & strVbFrm & "</DependentUpon>")
                    PrintLine(1, "      </Compile>")
                    PrintLine(1, "      <Compile Include=""" & strVbFrm & """>")
                    PrintLine(1, "        <SubType>Form</SubType>")
                    PrintLine(1, "      </Compile>")
                End If
                ' The flag is reset for every non-empty slot, so a duplicate found for one form
                ' does not suppress the forms that follow.
                blnMatch = False
            End If
        Next


        PrintLine(1, "    </ItemGroup>")
        PrintLine(1, "    <ItemGroup>")
        PrintLine(1, "      <BootstrapperPackage Include=""Microsoft.Net.Client.3.5"">")
        PrintLine(1, "        <Visible>False</Visible>")
        PrintLine(1, "        <ProductName>.NET Framework Client Profile</ProductName>")
        PrintLine(1, "        <Install>false</Install>")
        PrintLine(1, "      </BootstrapperPackage>")
        PrintLine(1, "      <BootstrapperPackage Include=""Microsoft.Net.Framework.2.0"">")
        PrintLine(1, "        <Visible>False</Visible>")
        PrintLine(1, "        <ProductName>.NET Framework 2.0 %28x86%29</ProductName>")
        PrintLine(1, "        <Install>false</Install>")
        PrintLine(1, "      </BootstrapperPackage>")
        PrintLine(1, "      <BootstrapperPackage Include=""Microsoft.Net.Framework.3.0"">")
        PrintLine(1, "        <Visible>False</Visible>")
        PrintLine(1, "        <ProductName>.NET Framework 3.0 %28x86%29</ProductName>")
        PrintLine(1, "        <Install>false</Install>")
        PrintLine(1, "      </BootstrapperPackage>")
        PrintLine(1, "      <BootstrapperPackage Include=""Microsoft.Net.Framework.3.5"">")
        PrintLine(1, "        <Visible>False</Visible>")
        PrintLine(1, "        <ProductName>.NET Framework 3.5</ProductName>")
        PrintLine(1, "        <Install>false</Install>")
        PrintLine(1, "      </BootstrapperPackage>")
        PrintLine(1, "      <BootstrapperPackage Include=""Microsoft.Net.Framework.3.5.SP1"">")
        PrintLine(1, "        <Visible>False</Visible>")
        PrintLine(1, "        <ProductName>.NET Framework 3.5 SP1</ProductName>")
        ' Of the bootstrapper packages listed, only the 3.5 SP1 framework and Windows Installer
        ' 3.1 are marked for install.
        PrintLine(1, "        <Install>true</Install>")
        PrintLine(1, "      </BootstrapperPackage>")
        PrintLine(1, "      <BootstrapperPackage Include=""Microsoft.Windows.Installer.3.1"">")
        PrintLine(1, "        <Visible>False</Visible>")
        PrintLine(1, "        <ProductName>Windows Installer 3.1</ProductName>")
        PrintLine(1, "        <Install>true</Install>")
        PrintLine(1, "      </BootstrapperPackage>")
        PrintLine(1, "    </ItemGroup>")
        ' The Visual Basic targets are imported after the property groups, so the targets see the
        ' properties defined above.
        PrintLine(1, "    <Import Project=""$(MSBuildBinPath)\Microsoft.VisualBasic.targets"" />")
        PrintLine(1, "    <PropertyGroup>")
        PrintLine(1, "      <PreBuildEvent>")
        PrintLine(1, "      </PreBuildEvent>")
        PrintLine(1, "      <PostBuildEvent>")
        PrintLine(1, "      </PostBuildEvent>")
        PrintLine(1, "    </PropertyGroup>")
        PrintLine(1, "</Project>")

        ' Erasing the module-level arrays leaves them empty for the next conversion, so they must
        ' be repopulated before this method is called again.
        Erase mstrArrVbFrms
        Erase mstrArrVbMods
        Erase mstrArrDesigners
        Erase vArr
        ' File number 1 is closed here on the normal path. On the error path it is closed only by
        ' the 52/54/62 and 55 branches.
        FileClose(1)
        Exit Sub

Err_CreateVbProject:
        ' Each branch picks how execution continues: Resume Next goes on after the failing
        ' statement, and Resume re-runs it.
        Select Case Err.Number
            ' File 1 is closed and execution continues with the next statement, so later PrintLine
            ' calls run with file 1 closed.
            Case 52, 54, 62
                FileClose(1)
                Resume Next
            ' Resume re-executes the failing statement after file 1 is closed. For the FileOpen
            ' above, this retries the open once the earlier handle is released.
            Case 55
                FileClose(1)
                Resume
            ' These errors are ignored and execution continues. For the Left calls given -1, the
            ' target variable keeps its earlier value.
            Case 5, 9, 53, 2447
                Resume Next
            ' The startup object falls back to the root name before execution continues.
            Case 3270
                strStartupObj = strRootName
                Resume Next
            ' Any other error shows its number and text in a critical message box, then execution
            ' continues with the next statement rather than leaving the method.
            Case Else
                MsgBox("CreateVbProject() - Error #" & Err.Number & vbNewLine & ErrorToString(), MsgBoxStyle.Critical, "Access to Visual Basic .NET Object Converter (Eval)")
                Resume Next
        End Select
    End Sub
End Class
