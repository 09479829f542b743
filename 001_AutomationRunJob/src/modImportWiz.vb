' Reads a part list from a spreadsheet or CSV reader and turns it into job, part and
' tagged-variable rows in the shared Data object, then opens the engine form for the job.
' ProcessCommandLine checks and cleans six arguments and passes them to ProcessImpWiz.
' ProcessImpWiz picks a reader by the import kind, feeds its result to the ImportData overload
' that matches the result's type, and then calls SubmitJob. Each ImportData groups consecutive
' rows into jobs, builds one part per row through its NewImportedPart overload, and saves the
' tables in a fixed order. MissingMaterialList is module state: each ImportData resets it, and it
' is read for every part so that a material mapped once is reused for later rows.
Imports System.Data
Imports System.IO
Imports Automation_RunJob.modStartUp
Imports rcIWPackAndGo.modPackAndGo
Imports rcFileGen.clsFileGen
Imports rcIWDataCollection
Imports System.Data.DataSet
Imports rcIWPackAndGo
Imports rcIWCustom1
Imports rcIWXCL
Imports alraLio.clsData
Imports System.Windows.Forms.MessageBox
Imports rcMiscFunctions.clsUtility

Module modImportWiz
	Private Const MODULE_NAME As String = "modImportWiz"
	''' <summary>
	''' Session list of material mappings: column "String" holds input material text and "String1"
	''' the material chosen for it. It is recreated at the start of each ImportData, filled through
	''' the missing-material dialog, and read by DoesExistInMatchList, which needs it to exist
	''' before any part is built.
	''' </summary>
	Private MissingMaterialList As rcIWPackAndGo.clsGenericStrings

#Region "Command Line: Run Job: From Excel or V-Packer"
	''' <summary>
	''' Needs exactly six arguments in CommandLineArgs, in this order: process, file name, import
	''' kind, saved format, template and verbose flag. `Return Nothing` in a Boolean function yields
	''' False.
	''' </summary>
	Public Function ProcessCommandLine(ByVal psCommandLine) As Boolean
		Dim sRequestedProcess As String
		Dim sFileName As String
		Dim sImpWiz As String
		Dim sSavedFormat As String
		Dim sTemplate As String
		Dim sVerbose As String

		Dim nLen As Integer = CommandLineArgs.Length

		Select Case nLen
			Case Is > 6
				MsgBox("Too many Command line Parameters")
				Return Nothing
			Case Is < 6
				MsgBox("Missing Command line Parameters")
				Return Nothing
			Case Else
				' Commas are removed from every argument, so "1," becomes "1" and comma-separated
				' command lines still match the "1"/"2" cases in ProcessImpWiz.
				sRequestedProcess = CommandLineArgs(0).Replace(",", "")

				sFileName = CommandLineArgs(1).Replace(",", "")
				sImpWiz = CommandLineArgs(2).Replace(",", "")

				sSavedFormat = CommandLineArgs(3).Replace(",", "")
				sTemplate = CommandLineArgs(4).Replace(",", "")
				sVerbose = CommandLineArgs(5).Replace(",", "")

				ProcessImpWiz(sRequestedProcess, sFileName, sImpWiz, sSavedFormat, sTemplate, sVerbose)
		End Select


		'ImpWiz - 1=Excel; 2=CSV
	End Function

	''' <summary>
	''' Import kind "1" uses the spreadsheet reader, which returns a DataSet, and "2" uses the CSV
	''' reader, which returns a clsDataCollection. Any other value imports and submits nothing. Both
	''' readers get the shared Data object, Automated = True and the same six settings.
	''' </summary>
	Public Function ProcessImpWiz(ByRef sRequestedProcess As String, ByRef sFileName As String, ByRef sImpWiz As String, ByRef sSavedFormat As String, ByRef sTemplate As String, ByRef sVerbose As String)
		Dim Xcl As New rcIWXCL.clsXCLMain
		Xcl.Data = Data
		Dim Custom1 As New rcIWCustom1.clsCustom1Main
		Custom1.Data = Data
		Dim Xcl_DTS As DataSet
		Dim sJobGUID As String

		Select Case sImpWiz
			Case "1" 'Excel
				Xcl_DTS = New DataSet
				Xcl.Automated = True
				Xcl.FileName = sFileName
				Xcl.ImpWiz = sImpWiz
				Xcl.RequestedProcess = sRequestedProcess
				Xcl.SavedFormat = sSavedFormat
				Xcl.Template = sTemplate
				Xcl.Verbose = sVerbose

				Xcl_DTS = Xcl.XCLMain()

				' Xcl_DTS is typed as DataSet, so this call resolves to the Option #2 overload,
				' while the CSV branch's clsDataCollection resolves to Option #1. pbSubmitJob
				' keeps its default of False, so the SubmitJob on the next line is the only
				' submission.
				sJobGUID = ImportData(Xcl_DTS, "Excel", sTemplate)
				SubmitJob(sJobGUID)
			Case "2" 'CSV
				Dim datacollect As rcIWDataCollection.clsDataCollection
				Custom1.Automated = True
				Custom1.FileName = sFileName
				Custom1.ImpWiz = sImpWiz
				Custom1.RequestedProcess = sRequestedProcess
				Custom1.SavedFormat = sSavedFormat
				Custom1.Template = sTemplate
				Custom1.Verbose = sVerbose

				datacollect = Custom1.Custom1Main()

				sJobGUID = ImportData(datacollect, "CSV", sTemplate)
				SubmitJob(sJobGUID)
		End Select


	End Function
#End Region

#Region "Option#1 - Input Data: DataCollection Class"
	''' <summary>
	''' Option #1 input: ImpDataItems and ImpVarItems are read 1-based, starting at Item(1). With no
	''' data items, Item(1) raises, control jumps to ImportData_Error, and the function returns
	''' sJobGUID unassigned. The first item always opens a job created with psTemplate, and jobs
	''' opened later inside the loop get Nothing for the template.
	''' </summary>
	Public Function ImportData(ByRef psDataCollection As rcIWDataCollection.clsDataCollection, _
								ByVal psProductName As String, _
								Optional ByVal psTemplate As String = "", _
								Optional ByVal pbSubmitJob As Boolean = False) As String
		On Error GoTo ImportData_Error

		Dim nRow As Integer
		Dim sJobGUID As String
		Dim sLastDOITName As String
		Dim sLastKnowName As String
		Dim sLastPostName As String
		Dim sLastSingleJobName As String

		Dim tmpJobGUID As String
		Dim bNewJob As Boolean

		Dim nCount As Integer
		Dim nTotalParts As Long

		Dim vItem
		Dim CompositeVariable As String
		Dim TicketVariable As String

		Dim PartData As rcMiscFunctions.clsUtility.TemplatePartdata

		' Counts the jobs created so far and is used as a suffix on the job name for the product
		' checked below. Str puts a leading space before positive numbers, so JobName "ABC" gives
		' "ABC_ 1" for the first job and "ABC_ 2" for the next.
		Dim CompSinglePartNum As Integer = 1
		sLastDOITName = psDataCollection.ImpDataItems.Item(1).JobDOITFile
		sLastKnowName = psDataCollection.ImpDataItems.Item(1).JobKnowFile
		sLastPostName = psDataCollection.ImpDataItems.Item(1).JobPostProcessor
		sLastSingleJobName = psDataCollection.ImpDataItems.Item(1).JobName

		' Recreating the list drops mappings from any earlier import, so each import asks afresh
		' about unknown materials.
		MissingMaterialList = Nothing
		MissingMaterialList = New rcIWPackAndGo.clsGenericStrings

		nCount = 1
		If psProductName = "Tiara" Then
			CompositeVariable = Utilities.AllTrim(psDataCollection.ImpDataItems.Item(1).JobName, False) & "_" & Str(CompSinglePartNum)
			TicketVariable = Utilities.AllTrim(psDataCollection.ImpDataItems.Item(1).JobName, False)
		Else
			CompositeVariable = psDataCollection.ImpDataItems.Item(1).JobName
		End If

		'First Part on the list = Assume this is a Composite Job = Create the Primary Composite JOB!!!!!!!
		tmpJobGUID = Data.ImportDataFromImportWizard(psProductName, _
													psDataCollection.ImpDataItems.Item(1).JobDOITFile, _
													psDataCollection.ImpDataItems.Item(1).JobKNOWFile, _
													psDataCollection.ImpDataItems.Item(1).JobPostProcessor, _
													psDataCollection.ImpDataItems.Item(1).JobPrintNests, _
													psDataCollection.ImpDataItems.Item(1).JobPrintSingle, _
													CompositeVariable, _
													psTemplate, _
													PartData)

		' The first job is already created here, so row 1 in the loop matches the "last" values
		' and does not open a second job.
		CompSinglePartNum += 1

		Dim sNewPartGUID As String
		' sJobGUID keeps the first job's GUID. Jobs opened later exist only in tmpJobGUID, so the
		' return value and any SubmitJob call refer to the first job only.
		sJobGUID = tmpJobGUID
		bNewJob = False
		nTotalParts = psDataCollection.ImpDataItems.Count

		'ACTIVATE CURRENT COMPOSITE JOB
		For nRow = 1 To psDataCollection.ImpDataItems.Count
			' The status shows a 1-based position. For example, the third of 40 items reads
			' "Processing part 3 of 40...".
			frmSplashScreen.Status.Text = "Processing part " & nRow.ToString & " of " & nTotalParts & "..."
			sImportFileName = Utilities.AllTrim(psDataCollection.ImpDataItems.Item(nRow).JobName, False)

			' A new job starts when the DOIT file, KNOW file, post processor or job name differs
			' from the values of the last job started. Only the last job is compared, so items
			' with jobs A, A, B, A produce three jobs: A, then B, then a second A.
			If Utilities.AllTrim(psDataCollection.ImpDataItems.Item(nRow).JobDOITFile, True) <> Utilities.AllTrim(sLastDOITName, True) Then
				bNewJob = True
			End If
			If Utilities.AllTrim(psDataCollection.ImpDataItems.Item(nRow).JobKNOWFile, True) <> Utilities.AllTrim(sLastKnowName, True) Then
				' CREATE JOB
				bNewJob = True
			End If

			If Utilities.AllTrim(psDataCollection.ImpDataItems.Item(nRow).JobPostProcessor, True) <> Utilities.AllTrim(sLastPostName, True) Then
				' CREATE JOB
				bNewJob = True
			End If

			If Utilities.AllTrim(psDataCollection.ImpDataItems.Item(nRow).JobName, True) <> Utilities.AllTrim(sLastSingleJobName, True) Then
				' CREATE JOB
				bNewJob = True
			End If

			' CompositeVariable is worked out for every row but only reaches
			' ImportDataFromImportWizard when bNewJob is set below.
			If psProductName = "Tiara" Then
				sImportFileName = Utilities.AllTrim(psDataCollection.ImpDataItems.Item(nRow).JobName, False)
				CompositeVariable = Utilities.AllTrim(psDataCollection.ImpDataItems.Item(nRow).JobName, False) & "_" & Str(CompSinglePartNum)
			Else
				CompositeVariable = psDataCollection.ImpDataItems.Item(nRow).JobName
			End If
			' After a job is opened, the "last" values move to this row and nCount returns to 1,
			' so part numbers restart at 1 inside each job.
			If bNewJob = True Then
				tmpJobGUID = Data.ImportDataFromImportWizard(psProductName, _
													psDataCollection.ImpDataItems.Item(nRow).JobDOITFile, _
													psDataCollection.ImpDataItems.Item(nRow).JobKNOWFile, _
													psDataCollection.ImpDataItems.Item(nRow).JobPostProcessor, _
													psDataCollection.ImpDataItems.Item(nRow).JobPrintNests, _
													psDataCollection.ImpDataItems.Item(nRow).JobPrintSingle, _
													CompositeVariable, _
													Nothing, _
													PartData)

				CompSinglePartNum += 1

				sLastDOITName = psDataCollection.ImpDataItems.Item(nRow).JobDOITFile
				sLastKnowName = psDataCollection.ImpDataItems.Item(nRow).JobKNOWFile
				sLastPostName = psDataCollection.ImpDataItems.Item(nRow).JobPostProcessor
				sLastSingleJobName = psDataCollection.ImpDataItems.Item(nRow).JobName
				bNewJob = False
				nCount = 1
			End If
			' Each part gets a fresh GUID. Tagged variables created for the part point to this
			' GUID, not to the input's link value.
			sNewPartGUID = Utilities.ReturnGUID()

			'FIRST LOOP THROUGH PUT UP PART DATA
			vItem = psDataCollection.ImpDataItems.Item(nRow)
			' The sixth argument is the row's Expansion10 value, not sNewPartGUID. Inside
			' NewImportedPart it is compared with each variable item's PartGUID, so a file ties
			' variables to a part by putting the same value in the part's Expansion10 and in the
			' variable's PartGUID. sNewPartGUID becomes the new part's PartGUID.
			NewImportedPart(tmpJobGUID, sNewPartGUID, vItem, nCount, psDataCollection, psDataCollection.ImpDataItems.Item(nRow).Expansion10, psProductName, psTemplate)

			' nCount becomes the next part's PartNum within the current job.
			nCount += 1
			' Lets the splash screen repaint and handle input between parts on long lists.
			System.Windows.Forms.Application.DoEvents()
		Next

		' Saves run in this order: jobs, dynamic vars, parts, tagged vars. Each view's RowFilter
		' is cleared before its save, so a filter left on it earlier, such as the JobGUID filter
		' SubmitJob sets on dvJobRecords, is not in place during the save.
		frmSplashScreen.Status.Text = "Saving Jobs..."
		frmSplashScreen.Refresh()
		Data.dvJobRecords.RowFilter = ""
		Data.SaveJobRecords()

		frmSplashScreen.Status.Text = "Dynamic Vars..."
		frmSplashScreen.Refresh()
		Data.dvDynVars.RowFilter = ""
		Data.SaveDynVars()

		frmSplashScreen.Status.Text = "Saving Parts..."
		frmSplashScreen.Refresh()
		Data.dvPartRecords.RowFilter = ""
		Data.SavePartRecords()

		frmSplashScreen.Status.Text = "Saving Tagged Vars..."
		frmSplashScreen.Refresh()
		Data.dvTagVars.RowFilter = ""
		Data.SaveTagVars(False)
		' pbSubmitJob sends the imported job to the engine, as ProcessImpWiz does after the call.
		If pbSubmitJob Then SubmitJob(sJobGUID)

		Return sJobGUID

' Any error in the method, including inside the saves, lands here. The message is shown and the
' first job's GUID, or Nothing if the first job was never created, is returned without running the
' remaining saves or the submit.
ImportData_Error:
		MessageBox.Show(Err.Description)
		Return sJobGUID
	End Function
#End Region

#Region "Submit Job to CutLR (New)"
	''' <summary>
	''' Filters dvJobRecords to the job's GUID and opens the engine form modally only when that job
	''' row exists. The filter is still set on dvJobRecords after the method returns.
	''' </summary>
	Private Sub SubmitJob(ByVal psJobGUID As String)
		Dim EngineForm As New frmLSPEngine

		Try
			Data.dvJobRecords.RowFilter = "JobGUID = '" & psJobGUID & "'"
			If Data.dvJobRecords.Count > 0 Then
				EngineForm.sJobGUID = psJobGUID
				EngineForm.ShowDialog()
			End If
			EngineForm = Nothing
		Catch ex As Exception
			ErrorWrapper(ex.Message, ex.StackTrace, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Try

	End Sub
#End Region

#Region "New Imported Part (|) - From Import Wizard"
	''' <summary>
	''' vItem is late-bound (Object), so its properties such as PARTNAME and PartMaterial are
	''' resolved at run time and a missing one raises. An item with an empty PARTNAME creates
	''' neither a part nor tagged variables. The part row is added to the in-memory PartRecords
	''' table and written out later by ImportData's SavePartRecords. Errors go to ErrorWrapper, and
	''' the row is not added if the error comes before Rows.Add.
	''' </summary>
	Private Function NewImportedPart(ByVal psJobGUID As String, _
								ByVal psPartGUID As String, _
								ByRef vItem As Object, _
								ByVal psPartNumber As Integer, _
								ByVal psDataCollection As clsDataCollection, _
								ByVal psVarPartGUID As String, _
								ByVal psProdName As String, _
								ByVal psTemplateName As String) As Boolean
		Dim dr As DataRow
		Dim vntItem
		Try
			If Len(vItem.PARTNAME) > 0 Then
				'ADD PART RECORD
#Region "Add Part Record"
				Dim view As DataView = Data.dvPartRecords
				dr = Data.ds.Tables("PartRecords").NewRow

				dr("PartGUID") = psPartGUID
				dr("JobGUID") = psJobGUID

				dr("PartName") = vItem.PARTNAME

#Region "MATERIAL CHECK"
				' For the three product names listed here, the material text is first translated
				' with ReturnMaterialDesc when that returns something. The translation is written
				' back onto vItem, so ReturnMaterialCode later in this method sees the translated
				' text.
				If psProdName = "RenlaRel" Or psProdName = "EltaVex 1" Or psProdName = "Tiara" Then
					If Len(Data.ReturnMaterialDesc(Utilities.AllTrim(vItem.PartMaterial, False))) > 0 Then
						vItem.PartMaterial = Data.ReturnMaterialDesc(Utilities.AllTrim(vItem.PartMaterial, False))
					End If
				End If
				' Apostrophes are doubled so a description such as O'Neil stays a valid filter
				' literal. The match is an exact comparison on MatDesc after Trim.
				Data.dvMaterials.RowFilter = "MatDesc = '" & Trim(vItem.partmaterial).Replace("'", "''") & "'"
				' Material lookup order: exact match in dvMaterials, then the session match list,
				' then the missing-material dialog, then the material table again, then the match
				' list again, and finally the raw text. MaterialId is set only when a dvMaterials
				' row is found, so in the raw-text fallback it can stay unset.
				If Data.dvMaterials.Count > 0 Then
					dr("PartMaterial") = vItem.PartMaterial
					'SELECT THE MATERIAL
					dr("MaterialId") = Data.dvMaterials.Item(0).Item("MaterialId")
				Else
					' -- MISSING MATERIAL --------------------------------------------------|
					' | Need to check to see if this is a material that exist in the match |
					' | list previously identified during this session   					|
					' |--------------------------------------------------------------------|
					If Len(DoesExistInMatchList(vItem.PartMaterial)) > 0 Then
						dr("PartMaterial") = DoesExistInMatchList(vItem.PartMaterial)
						Data.dvMaterials.RowFilter = "MatDesc = '" & Trim(dr("PartMaterial")).Replace("'", "''") & "'"
						If Data.dvMaterials.Count > 0 Then
							dr("MaterialId") = Data.dvMaterials.Item(0).Item("MaterialId")
						End If
						Data.dvMaterials.RowFilter = ""
					Else
						' The dialog is given the material text and the current session list. Its
						' list is copied back after it closes. Setting the default form instance
						' to Nothing makes the next access create a fresh form.
						frmMissingMaterial.sMaterialDesc = Utilities.AllTrim(vItem.PartMaterial, False)
						frmMissingMaterial.sMissingMaterialList = MissingMaterialList
						frmMissingMaterial.ShowDialog()
						MissingMaterialList.GenStrings = frmMissingMaterial.sMissingMaterialList.GenStrings
						frmMissingMaterial = Nothing

						' The dialog may have added the material, so the material table is checked
						' again before the match list is used.
						If Data.DoesMaterialExistByDesc(vItem.PartMaterial) = True Then
							dr("PartMaterial") = Trim(vItem.PartMaterial)
							Data.dvMaterials.RowFilter = "MatDesc = '" & CStr(dr("PartMaterial")).Replace("'", "''") & "'"
							If Data.dvMaterials.Count > 0 Then
								dr("MaterialId") = Data.dvMaterials.Item(0).Item("MaterialId")
							End If
							Data.dvMaterials.RowFilter = ""
						Else
							If Len(DoesExistInMatchList(vItem.PartMaterial)) > 0 Then
								dr("PartMaterial") = DoesExistInMatchList(vItem.PartMaterial)
								Data.dvMaterials.RowFilter = "MatDesc = '" & Trim(dr("PartMaterial")).Replace("'", "''") & "'"
								If Data.dvMaterials.Count > 0 Then
									dr("MaterialId") = Data.dvMaterials.Item(0).Item("MaterialId")
								End If
								Data.dvMaterials.RowFilter = ""
							Else
								' Last resort: the input text is kept as the part material, and
								' MaterialId is filled only if the filter finds that exact
								' description.
								dr("PartMaterial") = vItem.PartMaterial

								Data.dvMaterials.RowFilter = "MatDesc = '" & Trim(vItem.partmaterial).Replace("'", "''") & "'"
								If Data.dvMaterials.Count > 0 Then
									dr("MaterialId") = Data.dvMaterials.Item(0).Item("MaterialId")
								End If
								Data.dvMaterials.RowFilter = ""
							End If
						End If
					End If
				End If
				' Cleared so that later users of dvMaterials see every material, not the last
				' description filtered for.
				Data.dvMaterials.RowFilter = ""
#End Region

				dr("XDim") = vItem.XDIM
				dr("YDim") = vItem.YDIM
				dr("ZDim") = vItem.ZDIM

				dr("Qty") = vItem.Qty

				dr("Description") = Utilities.CheckNull(vItem.Description, rcMiscFunctions.clsUtility.nVarType.vbString, Nothing)
				' Text such as "YES", "TRUE" or "1" becomes True, and anything else becomes False
				' (see ValidateIgnorePanel).
				dr("IgnorePanel") = ValidateIgnorePanel(vItem.IgnorePanel)

				' Label fields 1–4 are cleaned with StripBadChars and cut to 50 characters. Fields
				' 5–8 below are cut to 99.
				dr("LabelInfo1") = Left(Utilities.StripBadChars(vItem.LabelInfo1), 50)
				dr("LabelInfo2") = Left(Utilities.StripBadChars(vItem.LabelInfo2), 50)
				dr("LabelInfo3") = Left(Utilities.StripBadChars(vItem.LabelInfo3), 50)
				dr("LabelInfo4") = Left(Utilities.StripBadChars(vItem.LabelInfo4), 50)

				dr("CabvisOrCbware") = ""

				dr("ManualOrgin") = vItem.ManualOrgin

				' A non-empty backside goes through ValidateBackside, which keeps "0"–"5" and maps
				' anything else to "0". When it is empty, the value comes from the manual-origin
				' rule or from the job defaults below.
				If vItem.backside <> "" Then
					dr("BackSide") = ValidateBackside(vItem.Backside)
				Else
					'CHECK TO SEE IF FOR PART #1 									|
					'IF THE DATA ITEM IS A MANUAL ORIGIN IF IT IS A MANUAL ORIGIN	|
					'THEN THE BACKSIDE WAS NOT DEFINED THEREFORE IT WILL BE SET TO	|
					'THE CUSTOMER REQUEST											|
					'----------------------------------------------------------------|
					If dr.Item("ManualOrgin") = "MANUAL ORIGIN" Then
						' dr is a fresh row, so dr("Backside") here holds whatever default the
						' PartRecords column gives. Unless that is "3", the backside becomes "2"
						' when CodeAsSinglePart is set and "1" otherwise.
						If Utilities.AllTrim(dr("Backside"), False) <> "3" Then
							If Data.dvJobDefaults.Item(0).Item("CodeAsSinglePart") = True Then
								dr("Backside") = "2"
							Else 'CODE ONLY SELECTED
								dr("Backside") = "1"
							End If
						End If
					Else
						Select Case Utilities.AllTrim(vItem.backside, False)
							Case "1"
								dr("Backside") = vItem.backside

							Case Else
								' Job defaults are tested in this order: CodeAsSinglePart gives
								' "2", NestPart gives "0", NestAndCodeSinglePart gives "4". When
								' none is set, Backside keeps the column default.
								If Data.dvJobDefaults.Item(0).Item("CodeAsSinglePart") = True Then
									dr("Backside") = "2"
								ElseIf Data.dvJobDefaults.Item(0).Item("NestPart") = True Then
									dr("Backside") = "0"
								ElseIf Data.dvJobDefaults.Item(0).Item("NestAndCodeSinglePart") = True Then
									dr("Backside") = "4"
								End If
						End Select
					End If
				End If

				dr("LabelInfo5") = Left(Utilities.StripBadChars(vItem.LabelInfo5), 99)
				dr("LabelInfo6") = Left(Utilities.StripBadChars(vItem.LabelInfo6), 99)
				dr("LabelInfo7") = Left(Utilities.StripBadChars(vItem.LabelInfo7), 99)
				dr("LabelInfo8") = Left(Utilities.StripBadChars(vItem.LabelInfo8), 99)

				dr("Expansion7") = vItem.Expansion7
				dr("Expansion8") = vItem.Expansion8
				dr("Expansion9") = vItem.Expansion9
				dr("Expansion10") = vItem.Expansion10

				dr("NumberOfVars") = 0
				' The part type is derived from the part name. An empty result is stored as a
				' single space.
				dr("PartType") = Utilities.GetPartType(vItem.PARTNAME)
				If Len(dr("PartType")) = 0 Then dr("PartType") = " "
				dr("IsAssembly") = 0
				dr("AssemblyGUID") = ""
				' With a template, all six file fields come from the job defaults. Without one,
				' item values override the primary DOIT, both drawings and both posts when
				' non-empty, and DOITFileSecondary always takes the default DOIT file.
				If Len(psTemplateName) > 0 Then
					dr("DOITFilePrimary") = Data.dvJobDefaults.Item(0).Item("DOITFile")
					dr("DOITFileSecondary") = Data.dvJobDefaults.Item(0).Item("DOITFile")
					dr("KnowDrawPrim") = Data.dvJobDefaults.Item(0).Item("PrimaryDrawing")
					dr("KnowDrawSec") = Data.dvJobDefaults.Item(0).Item("SecondaryDrawing")
					dr("PostPrim") = Data.dvJobDefaults.Item(0).Item("PrimaryPost")
					dr("PostSec") = Data.dvJobDefaults.Item(0).Item("SecondaryPost")
				Else
					'WE NEED TO FIND THE FILE NAME - IF FILENAME IS PASSED AND IS NOT ZERO LENGTH DON'T NEED TO DO ANY OF THIS
					If Len(vItem.DOITFilePrimary) > 0 Then
						dr("DOITFilePrimary") = vItem.DOITFilePrimary
					Else
						dr("DOITFilePrimary") = Data.dvJobDefaults.Item(0).Item("DOITFile")
					End If

					dr("DOITFileSecondary") = Data.dvJobDefaults.Item(0).Item("DOITFile")

					If Len(vItem.KnowDrawPrim) = 0 Then
						dr("KnowDrawPrim") = Data.dvJobDefaults.Item(0).Item("PrimaryDrawing")
					Else
						dr("KnowDrawPrim") = vItem.KnowDrawPrim
					End If

					If Len(vItem.KnowDrawSec) = 0 Then
						dr("KnowDrawSec") = Data.dvJobDefaults.Item(0).Item("SecondaryDrawing")
					Else
						dr("KnowDrawSec") = vItem.KnowDrawSec
					End If

					If Len(vItem.PostPrim) = 0 Then
						dr("PostPrim") = Data.dvJobDefaults.Item(0).Item("PrimaryPost")
					Else
						dr("PostPrim") = vItem.PostPrim
					End If

					If Len(vItem.PostSec) = 0 Then
						dr("PostSec") = Data.dvJobDefaults.Item(0).Item("SecondaryPost")
					Else
						dr("PostSec") = vItem.PostSec
					End If
				End If


				dr("RotatePart") = ValidateRotatePart(vItem.RotatePart)
				dr("RotateAngle") = 0

				' The generated name combines the file name without its path, the part number
				' within the job, the material code, the three dimensions, the quantity, the five
				' NameSpace defaults joined together, four delimiters and four label defaults.
				' Option #2 builds the NameSpace key with GenNameKey from the job record instead.
				dr("PassedPartName") = Utilities.GenPartName(Utilities.GetPartNameFromPath(vItem.PARTNAME), _
															psPartNumber, _
															Data.ReturnMaterialCode(vItem.PartMaterial), _
															vItem.XDIM, _
															vItem.YDIM, _
															vItem.ZDIM, _
															vItem.Qty, _
															Data.dvJobDefaults.Item(0).Item("NameSpace1") & _
															Data.dvJobDefaults.Item(0).Item("NameSpace2") & _
															Data.dvJobDefaults.Item(0).Item("NameSpace3") & _
															Data.dvJobDefaults.Item(0).Item("NameSpace4") & _
															Data.dvJobDefaults.Item(0).Item("NameSpace5"), _
															Data.dvJobDefaults.Item(0).Item("Delimiter2"), _
															Data.dvJobDefaults.Item(0).Item("Delimiter3"), _
															Data.dvJobDefaults.Item(0).Item("Delimiter4"), _
															Data.dvJobDefaults.Item(0).Item("Delimiter5"), _
															"JobName", _
															False, _
															Data.dvJobDefaults.Item(0).Item("LabelInfo1"), _
															Data.dvJobDefaults.Item(0).Item("LabelInfo2"), _
															Data.dvJobDefaults.Item(0).Item("LabelInfo3"), _
															Data.dvJobDefaults.Item(0).Item("LabelInfo4"))

				dr("UseSecKnow") = 1
				dr("UseSecPost") = 1
				dr("UseSecDOIT") = 1
				dr("InheritJobKnw") = 1
				'  Start Point & Rotations
				If psProdName <> "Tiara" Then
					' Only the product named in the test above takes StartPointLong from the item.
					' All others use the job default.
					dr("StartPointLong") = Data.dvJobDefaults.Item(0).Item("StartPointLong")
				Else
					dr("StartPointLong") = vItem.StartPointLong
				End If
				dr("InheritLabelData") = 0
				dr("CNCFileNameComponent") = vItem.CNCFileNameComponent

				' Empty input gives True, and exactly "False" gives False. Any other non-empty
				' text, such as "false" or "0", leaves the column's default value.
				If Len(vItem.InheritPrimDOIT) > 0 Then
					If vItem.InheritPrimDOIT = "False" Then
						dr("InheritPrimDOIT") = False
					End If
				Else
					dr("InheritPrimDOIT") = True
				End If

				dr("InheritPrimPost") = 1
				dr("InheritSecDOIT") = 1
				dr("InheritSecKnow") = 1
				dr("InheritPrimKnow") = 1
				dr("InheritSecPost") = 1
				' Stamped with the local time at import. Every part in one run gets a close but
				' separate time.
				dr("TimeS") = Now
				dr("PartNum") = psPartNumber
				dr("ShapeDone") = Data.dvJobDefaults.Item(0).Item("PartShapeDone")
				dr("FillerQty") = Utilities.CheckNull(vItem.FillerQty, rcMiscFunctions.clsUtility.nVarType.vbNumber, Nothing)

				Data.ds.Tables("PartRecords").Rows.Add(dr)
				view = Nothing
#End Region

#Region "Now OK - Now Check for and Add Composite Vars"
				' Each variable item whose link value matches creates a TagVars row: a new GUID,
				' the new part's GUID, an empty VarValue, and the item's VarValue stored as
				' VarFormula. Items are never removed here, so a variable whose link matches
				' several parts' Expansion10 is attached to each of those parts.
				If psDataCollection.ImpVarItems.Count > 0 Then		'POINTER TO THE VARS (CV or |)
					Dim nCounter, nMaxCount As Long
					nCounter = 1

					nMaxCount = psDataCollection.ImpVarItems.Count

					' LOOP THROUGH THE VARIABLES FOR THIS PART

					For Each vntItem In psDataCollection.ImpVarItems
						System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

						' psVarPartGUID here holds the part's Expansion10 value. Every variable item is
						' scanned for every part, so the cost grows with parts times variables.
						If vntItem.PartGUID = psVarPartGUID Then
							Dim tagView As DataView = Data.dvTagVars

							dr = Data.ds.Tables("TagVars").NewRow

							dr("TaggedVarGUID") = Utilities.ReturnGUID
							dr("PartGUID") = psPartGUID
							dr("VarName") = vntItem.VarName
							dr("VarValue") = ""
							dr("VarFormula") = vntItem.VarValue

							Data.ds.Tables("TagVars").Rows.Add(dr)
							tagView = Nothing
						End If
						nCounter += 1
						System.Windows.Forms.Application.DoEvents()
					Next
				End If
#End Region
				' The wait cursor is set again after the variable loop, so it stays in place while
				' the next row is processed.
				System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
			End If
		Catch ex As Exception
			ErrorWrapper(ex.Message, ex.StackTrace, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Try
	End Function
	''' <summary>
	''' Scans every mapping and returns String1 from the last row whose String equals the trimmed
	''' input, using the module's string comparison. With no match the result stays Nothing, which
	''' Len treats as 0, so callers test Len(...) &gt; 0. NewImportedPart calls it once to test and
	''' once more to fetch the value.
	''' </summary>
	Public Function DoesExistInMatchList(ByVal psString As String) As String
		Dim N As Integer

		Try
			For N = 0 To MissingMaterialList.GenStrings.Rows.Count - 1
				If MissingMaterialList.GenStrings.Rows(N).Item("String") = Trim(psString) Then
					DoesExistInMatchList = MissingMaterialList.GenStrings.Rows(N).Item("String1")
				End If
			Next N
		Catch ex As Exception
			ErrorWrapper(ex.Message, ex.StackTrace, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Try

	End Function
#End Region

	''' <summary>
	''' AllTrim is applied first. "0" through "5" pass through unchanged, and anything else, such as
	''' "7" or "X", becomes "0". On an error ErrorWrapper runs and the result is Nothing.
	''' </summary>
	Private Function ValidateBackside(ByVal psBackside As String) As String
		Try
			Select Case Utilities.AllTrim(psBackside, True)
				Case "0"
					Return "0"
				Case "1"
					Return "1"
				Case "2"
					Return "2"
				Case "3"
					Return "3"
				Case "4"
					Return "4"
				Case "5"
					Return "5"
				Case Else
					Return "0"
			End Select
		Catch ex As Exception
			ErrorWrapper(ex.Message, ex.StackTrace, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Try
	End Function
	''' <summary>
	''' "YES", "TRUE" and "1" give True once AllTrim has run. Every other value, including unknown
	''' text, gives False.
	''' </summary>
	Private Function ValidateIgnorePanel(ByVal psIgnorePanel As String) As Boolean
		Try
			Select Case Utilities.AllTrim(psIgnorePanel, True)
				Case "YES"
					Return True
				Case "TRUE"
					Return True
				Case "1"
					Return True
				Case "NO"
					Return False
				Case "FALSE"
					Return False
				Case "0"
					Return False
				Case Else
					Return False
			End Select
		Catch ex As Exception
			ErrorWrapper(ex.Message, ex.StackTrace, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Try
	End Function

	''' <summary>
	''' Same mapping as ValidateIgnorePanel: "YES", "TRUE" or "1" means rotate, and anything else
	''' means no rotation.
	''' </summary>
	Private Function ValidateRotatePart(ByVal psRotatePart As String) As Boolean
		Try
			Select Case Utilities.AllTrim(psRotatePart, True)
				Case "YES"
					Return True
				Case "TRUE"
					Return True
				Case "1"
					Return True
				Case "NO"
					Return False
				Case "FALSE"
					Return False
				Case "0"
					Return False
				Case Else
					Return False
			End Select
		Catch ex As Exception
			ErrorWrapper(ex.Message, ex.StackTrace, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Try
	End Function

#Region "Option#2 - Input Data: Simple DataSet"
#Region "Import Data"
	''' <summary>
	''' Option #2 input: a DataSet with a "DataItems" table read 0-based and a "VarItems" table of
	''' variables. It expects columns such as JobDoitFile, JobKnowFile, JobPostProcessor,
	''' JobPrintNest and JobName. Job grouping, part numbering and save order follow Option #1, but
	''' status text goes to newMainMessage instead of the splash screen.
	''' </summary>
	Public Function ImportData(ByRef ds As DataSet, _
								ByVal psProductName As String, _
								Optional ByVal psTemplate As String = "", _
								Optional ByVal pbSubmitJob As Boolean = False) As String
		On Error GoTo ImportData_Error

		Dim nRow As Integer
		Dim sJobGUID As String
		Dim sLastDOITName As String
		Dim sLastKnowName As String
		Dim sLastPostName As String
		Dim sLastSingleJobName As String

		Dim tmpJobGUID As String
		Dim bNewJob As Boolean

		Dim nCount As Integer

		Dim CompositeVariable As String
		Dim TicketVariable As String


		Dim PartData As rcMiscFunctions.clsUtility.TemplatePartdata

		Dim CompSinglePartNum As Integer = 1
		' Rows(0) raises when DataItems is empty, so control goes to ImportData_Error and the
		' function returns an unassigned GUID.
		sLastDOITName = ds.Tables("DataItems").Rows(0)("JobDOITFile")
		sLastKnowName = ds.Tables("DataItems").Rows(0)("JobKnowFile")
		sLastPostName = ds.Tables("DataItems").Rows(0)("JobPostProcessor")
		sLastSingleJobName = ds.Tables("DataItems").Rows(0)("JobName")

		MissingMaterialList = Nothing
		MissingMaterialList = New rcIWPackAndGo.clsGenericStrings

		nCount = 1
		If psProductName = "Tiara" Then
			CompositeVariable = Utilities.AllTrim(ds.Tables("DataItems").Rows(0)("JobName"), False) & "_" & Str(CompSinglePartNum)
			TicketVariable = Utilities.AllTrim(ds.Tables("DataItems").Rows(0)("JobName"), False)
		Else
			CompositeVariable = ds.Tables("DataItems").Rows(0)("JobName")
		End If

		tmpJobGUID = Data.ImportDataFromImportWizard(psProductName, _
	ds.Tables("DataItems").Rows(0)("JobDoitFile"), _
	ds.Tables("DataItems").Rows(0)("JobKnowFile"), _
	ds.Tables("DataItems").Rows(0)("JobPostProcessor"), _
	ds.Tables("DataItems").Rows(0)("JobPrintNest"), _
	ds.Tables("DataItems").Rows(0)("JobPrintSingle"), _
	CompositeVariable, _
	psTemplate, _
	PartData)

		CompSinglePartNum += 1

		Dim sNewPartGUID As String
		sJobGUID = tmpJobGUID
		bNewJob = False
		' Rows are read from 0, and a new job starts on the same four-field change rule as Option
		' #1.
		For nRow = 0 To ds.Tables("DataItems").Rows.Count - 1
			sImportFileName = Utilities.AllTrim(ds.Tables("DataItems").Rows(nRow)("JobName"), False)

			If Utilities.AllTrim(ds.Tables("DataItems").Rows(nRow)("JobDOITFile"), True) <> Utilities.AllTrim(sLastDOITName, True) Then
				bNewJob = True
			End If
			If Utilities.AllTrim(ds.Tables("DataItems").Rows(nRow)("JobKnowFile"), True) <> Utilities.AllTrim(sLastKnowName, True) Then
				' CREATE JOB
				bNewJob = True
			End If

			If Utilities.AllTrim(ds.Tables("DataItems").Rows(nRow)("JobPostProcessor"), True) <> Utilities.AllTrim(sLastPostName, True) Then
				' CREATE JOB
				bNewJob = True
			End If

			If Utilities.AllTrim(ds.Tables("DataItems").Rows(nRow)("JobName"), True) <> Utilities.AllTrim(sLastSingleJobName, True) Then
				' CREATE JOB
				bNewJob = True
			End If

			If psProductName = "Tiara" Then
				sImportFileName = Utilities.AllTrim(ds.Tables("DataItems").Rows(nRow)("JobName"), False)
				CompositeVariable = Utilities.AllTrim(ds.Tables("DataItems").Rows(nRow)("JobName"), False) & "_" & Str(CompSinglePartNum)
			Else
				CompositeVariable = ds.Tables("DataItems").Rows(nRow)("JobName")
			End If
			If bNewJob = True Then
				tmpJobGUID = Data.ImportDataFromImportWizard(psProductName, _
	ds.Tables("DataItems").Rows(nRow)("JobDoitFile"), _
	ds.Tables("DataItems").Rows(nRow)("JobKnowFile"), _
	ds.Tables("DataItems").Rows(nRow)("JobPostProcessor"), _
	ds.Tables("DataItems").Rows(nRow)("JobPrintNest"), _
	ds.Tables("DataItems").Rows(nRow)("JobPrintSingle"), _
	CompositeVariable, _
	Nothing, _
	PartData)

				CompSinglePartNum += 1

				sLastDOITName = ds.Tables("DataItems").Rows(nRow)("JobDoitFile")
				sLastKnowName = ds.Tables("DataItems").Rows(nRow)("JobKnowFile")
				sLastPostName = ds.Tables("DataItems").Rows(nRow)("JobPostProcessor")
				sLastSingleJobName = ds.Tables("DataItems").Rows(nRow)("JobName")
				bNewJob = False
				nCount = 1
			End If
			' The input row itself is passed ByRef together with the whole VarItems table.
			' NewImportedPart can change both: it rewrites the material on the row and deletes the
			' variable rows it matches.
			sNewPartGUID = Utilities.ReturnGUID()

			'FIRST LOOP THROUGH PUT UP PART DATA
			NewImportedPart(tmpJobGUID, sNewPartGUID, ds.Tables("DataItems").Rows(nRow), nCount, ds.Tables("VarItems"), ds.Tables("DataItems").Rows(nRow).Item("Expansion10"), psProductName, psTemplate)

			nCount += 1
			System.Windows.Forms.Application.DoEvents()
		Next

		' Status messages go to newMainMessage in this overload, so its form must exist when the
		' import runs.
		newMainMessage.lblMessage.Text = "Saving Jobs..."
		newMainMessage.Refresh()
		Data.dvJobRecords.RowFilter = ""
		Data.SaveJobRecords()

		newMainMessage.lblMessage.Text = "Dynamic Vars..."
		newMainMessage.Refresh()
		Data.dvDynVars.RowFilter = ""
		Data.SaveDynVars()

		newMainMessage.lblMessage.Text = "Saving Parts..."
		newMainMessage.Refresh()
		Data.dvPartRecords.RowFilter = ""
		Data.SavePartRecords()

		newMainMessage.lblMessage.Text = "Saving Tagged Vars..."
		newMainMessage.Refresh()
		Data.dvTagVars.RowFilter = ""
		Data.SaveTagVars(False)
		' pbSubmitJob sends the imported job to the engine, as ProcessImpWiz does after the call.
		If pbSubmitJob Then SubmitJob(sJobGUID)

		Return sJobGUID

ImportData_Error:
		MessageBox.Show(Err.Description)
		Return sJobGUID
	End Function
#End Region

#Region "New Imported Part (Option#2)"
	''' <summary>
	''' Works like the Option #1 part builder but reads columns from a DataRow by name. It writes
	''' the translated material back into the caller's row, derives PartType from the PartType
	''' column instead of the part name, fills NestPartRotation when empty, and deletes the variable
	''' rows it uses.
	''' </summary>
	Private Function NewImportedPart(ByVal psJobGUID As String, _
								ByVal psPartGUID As String, _
								ByRef pdr As DataRow, _
								ByVal psPartNumber As Integer, _
								ByVal dt As DataTable, _
								ByVal psVarPartGUID As String, _
								ByVal psProdName As String, _
								ByVal psTemplateName As String) As Boolean
		Dim dr As DataRow
		Dim nVCount As Integer
		Try
			'IF THIS IS AN EMPTY LINE ELIMINATLY SKIP PULLING DATA FROM IT									|
			'----------------------------------------------------------------------------------------------------------------------------------|
			If Len(pdr("PartName")) > 0 Then

				'ADD PART RECORD
#Region "Add Part Record"
				Dim view As DataView = Data.dvPartRecords
				dr = Data.ds.Tables("PartRecords").NewRow

				dr("PartGUID") = psPartGUID
				dr("JobGUID") = psJobGUID

				dr("PartName") = pdr("PartName")

				'MATERIAL CHECK FOR RENLAREL ORDER TO STRIP THE MATERIAL
#Region "MATERIAL CHECK"
				If psProdName = "RenlaRel" Or psProdName = "EltaVex 1" Or psProdName = "Tiara" Then
					If Len(Data.ReturnMaterialDesc(Utilities.AllTrim(pdr("PartMaterial"), False))) > 0 Then
						' The translated description is written into the caller's input row, so
						' the source DataSet is changed by the import.
						pdr("PartMaterial") = Data.ReturnMaterialDesc(Utilities.AllTrim(pdr("PartMaterial"), False))
					End If
				End If
				Data.dvMaterials.RowFilter = "MatDesc = '" & Trim(pdr("partmaterial")).Replace("'", "''") & "'"

				If Data.dvMaterials.Count > 0 Then
					dr("PartMaterial") = pdr("PartMaterial")
					'SELECT THE MATERIAL
					dr("MaterialId") = Data.dvMaterials.Item(0).Item("MaterialId")
				Else
					If Len(DoesExistInMatchList(pdr("PartMaterial"))) > 0 Then
						dr("PartMaterial") = DoesExistInMatchList(pdr("PartMaterial"))
						Data.dvMaterials.RowFilter = "MatDesc = '" & Trim(dr("PartMaterial")).Replace("'", "''") & "'"
						If Data.dvMaterials.Count > 0 Then
							dr("MaterialId") = Data.dvMaterials.Item(0).Item("MaterialId")
						End If
						Data.dvMaterials.RowFilter = ""
					Else

						frmMissingMaterial.sMaterialDesc = Utilities.AllTrim(pdr("PartMaterial"), False)
						frmMissingMaterial.sMissingMaterialList = MissingMaterialList
						frmMissingMaterial.ShowDialog()
						MissingMaterialList.GenStrings = frmMissingMaterial.sMissingMaterialList.GenStrings
						frmMissingMaterial = Nothing


						If Data.DoesMaterialExistByDesc(pdr("PartMaterial")) = True Then
							dr("PartMaterial") = Trim(pdr("PartMaterial"))
							Data.dvMaterials.RowFilter = "MatDesc = '" & CStr(dr("PartMaterial")).Replace("'", "''") & "'"
							If Data.dvMaterials.Count > 0 Then
								dr("MaterialId") = Data.dvMaterials.Item(0).Item("MaterialId")
							End If
							Data.dvMaterials.RowFilter = ""
						Else
							If Len(DoesExistInMatchList(pdr("PartMaterial"))) > 0 Then
								dr("PartMaterial") = DoesExistInMatchList(pdr("PartMaterial"))
								Data.dvMaterials.RowFilter = "MatDesc = '" & Trim(dr("PartMaterial")).Replace("'", "''") & "'"
								If Data.dvMaterials.Count > 0 Then
									dr("MaterialId") = Data.dvMaterials.Item(0).Item("MaterialId")
								End If
								Data.dvMaterials.RowFilter = ""
							Else
								dr("PartMaterial") = pdr("PartMaterial")

								Data.dvMaterials.RowFilter = "MatDesc = '" & Trim(pdr("partmaterial")).Replace("'", "''") & "'"
								If Data.dvMaterials.Count > 0 Then
									dr("MaterialId") = Data.dvMaterials.Item(0).Item("MaterialId")
								End If
								Data.dvMaterials.RowFilter = ""
							End If
						End If
					End If
				End If
				Data.dvMaterials.RowFilter = ""

#End Region
				dr("XDim") = pdr("XDim")
				dr("YDim") = pdr("YDim")
				dr("ZDim") = pdr("ZDim")

				dr("Qty") = pdr("Qty")
				dr("Description") = Utilities.CheckNull(pdr("Description"), rcMiscFunctions.clsUtility.nVarType.vbString, Nothing)
				dr("IgnorePanel") = ValidateIgnorePanel(pdr("IgnorePanel"))

				dr("LabelInfo1") = Left(Utilities.StripBadChars(pdr("LabelInfo1")), 50)
				dr("LabelInfo2") = Left(Utilities.StripBadChars(pdr("LabelInfo2")), 50)
				dr("LabelInfo3") = Left(Utilities.StripBadChars(pdr("LabelInfo3")), 50)
				dr("LabelInfo4") = Left(Utilities.StripBadChars(pdr("LabelInfo4")), 50)

				dr("CabvisOrCbware") = ""

				dr("ManualOrgin") = pdr("ManualOrgin")

				If pdr("backside") <> "" Then
					dr("BackSide") = ValidateBackside(pdr("backside"))
				Else
					'CHECK TO SEE IF FOR PART #1										|
					'IF THE DATA ITEM IS A MANUAL ORIGIN IF IT IS A MANUAL ORIGIN		|
					'THEN THE BACKSIDE WAS NOT DEFINED THEREFORE IT WILL BE SET TO	|
					'THE CUSTOMER REQUEST											|
					'----------------------------------------------------------------|
					If dr.Item("ManualOrgin") = "MANUAL ORIGIN" Then
						If Utilities.AllTrim(dr("Backside"), False) <> "3" Then
							If Data.dvJobDefaults.Item(0).Item("CodeAsSinglePart") = True Then
								dr("Backside") = "2"
							Else 'CODE ONLY SELECTED
								dr("Backside") = "1"
							End If
						End If
					Else

						Select Case Utilities.AllTrim(pdr("backside"), False)
							Case "1"
								dr("Backside") = pdr("backside")

							Case Else
								If Data.dvJobDefaults.Item(0).Item("CodeAsSinglePart") = True Then
									dr("Backside") = "2"
								ElseIf Data.dvJobDefaults.Item(0).Item("NestPart") = True Then
									dr("Backside") = "0"
								ElseIf Data.dvJobDefaults.Item(0).Item("NestAndCodeSinglePart") = True Then
									dr("Backside") = "4"
								End If
						End Select
					End If
				End If

				dr("LabelInfo5") = Left(Utilities.StripBadChars(pdr("LabelInfo5")), 99)
				dr("LabelInfo6") = Left(Utilities.StripBadChars(pdr("LabelInfo6")), 99)
				dr("LabelInfo7") = Left(Utilities.StripBadChars(pdr("LabelInfo7")), 99)
				dr("LabelInfo8") = Left(Utilities.StripBadChars(pdr("LabelInfo8")), 99)

				dr("Expansion7") = pdr("Expansion7")
				dr("Expansion8") = pdr("Expansion8")
				dr("Expansion9") = pdr("Expansion9")
				dr("Expansion10") = pdr("Expansion10")

				dr("NumberOfVars") = 0
				' A blank PartType column gives " " after the length check below. Otherwise
				' GetPartType is applied to the column's own value rather than to the part name.
				If pdr("PartType").ToString.Trim.Length = 0 Then
					dr("PartType") = ""
				Else
					dr("PartType") = Utilities.GetPartType(pdr("PartType"))
				End If
				If Len(dr("PartType")) = 0 Then dr("PartType") = " "
				dr("IsAssembly") = 0
				dr("AssemblyGUID") = ""
				If Len(psTemplateName) > 0 Then
					dr("DOITFilePrimary") = Data.dvJobDefaults.Item(0).Item("DOITFile")
					dr("DOITFileSecondary") = Data.dvJobDefaults.Item(0).Item("DOITFile")
					dr("KnowDrawPrim") = Data.dvJobDefaults.Item(0).Item("PrimaryDrawing")
					dr("KnowDrawSec") = Data.dvJobDefaults.Item(0).Item("SecondaryDrawing")
					dr("PostPrim") = Data.dvJobDefaults.Item(0).Item("PrimaryPost")
					dr("PostSec") = Data.dvJobDefaults.Item(0).Item("SecondaryPost")
				Else
					'WE NEED TO FIND THE FILE NAME - IF FILENAME IS PASSED AND IS NOT ZERO LENGTH DON'T NEED TO DO ANY OF THIS
					If Len(pdr("DOITFilePrimary")) > 0 Then
						dr("DOITFilePrimary") = pdr("DOITFilePrimary")
					Else
						dr("DOITFilePrimary") = Data.dvJobDefaults.Item(0).Item("DOITFile")
					End If

					dr("DOITFileSecondary") = Data.dvJobDefaults.Item(0).Item("DOITFile")

					If Len(pdr("KnowDrawPrim")) = 0 Then
						dr("KnowDrawPrim") = Data.dvJobDefaults.Item(0).Item("PrimaryDrawing")
					Else
						dr("KnowDrawPrim") = pdr("KnowDrawPrim")
					End If

					If Len(pdr("KnowDrawSec")) = 0 Then
						dr("KnowDrawSec") = Data.dvJobDefaults.Item(0).Item("SecondaryDrawing")
					Else
						dr("KnowDrawSec") = pdr("KnowDrawSec")
					End If

					If Len(pdr("PostPrim")) = 0 Then
						dr("PostPrim") = Data.dvJobDefaults.Item(0).Item("PrimaryPost")
					Else
						dr("PostPrim") = pdr("PostPrim")
					End If

					If Len(pdr("PostSec")) = 0 Then
						dr("PostSec") = Data.dvJobDefaults.Item(0).Item("SecondaryPost")
					Else
						dr("PostSec") = pdr("PostSec")
					End If
				End If

				dr("RotatePart") = ValidateRotatePart(pdr("RotatePart"))
				dr("RotateAngle") = 0

				' GenNameKey builds the name-space key from the current job record, padding
				' single-character parts with a leading "0".
				dr("PassedPartName") = Utilities.GenPartName(Utilities.GetPartNameFromPath(pdr("PartName")), _
															psPartNumber, _
															Data.ReturnMaterialCode(pdr("PartMaterial")), _
															pdr("XDim"), _
															pdr("YDim"), _
															pdr("ZDim"), _
															pdr("Qty"), _
															GenNameKey(), _
															Data.dvJobDefaults.Item(0).Item("Delimiter2"), _
															Data.dvJobDefaults.Item(0).Item("Delimiter3"), _
															Data.dvJobDefaults.Item(0).Item("Delimiter4"), _
															Data.dvJobDefaults.Item(0).Item("Delimiter5"), _
															"JobName", _
															False, _
															Data.dvJobDefaults.Item(0).Item("LabelInfo1"), _
															Data.dvJobDefaults.Item(0).Item("LabelInfo2"), _
															Data.dvJobDefaults.Item(0).Item("LabelInfo3"), _
															Data.dvJobDefaults.Item(0).Item("LabelInfo4"))
				dr("UseSecKnow") = 1
				dr("UseSecPost") = 1
				dr("UseSecDOIT") = 1
				dr("InheritJobKnw") = 1
				'  Start Point & Rotations
				If psProdName <> "Tiara" Then
					dr("StartPointLong") = Data.dvJobDefaults.Item(0).Item("StartPointLong")
				Else
					dr("StartPointLong") = pdr("StartPointLong")
				End If
				dr("InheritLabelData") = 0
				dr("CNCFileNameComponent") = pdr("CNCFileNameComponent")

				If Len(pdr("InheritPrimDOIT")) > 0 Then
					If pdr("InheritPrimDOIT") = "False" Then
						dr("InheritPrimDOIT") = False
					End If
				Else
					dr("InheritPrimDOIT") = True
				End If

				dr("InheritPrimPost") = 1
				dr("InheritSecDOIT") = 1
				dr("InheritSecKnow") = 1
				dr("InheritPrimKnow") = 1
				dr("InheritSecPost") = 1
				dr("TimeS") = Now
				dr("PartNum") = psPartNumber
				dr("ShapeDone") = Data.dvJobDefaults.Item(0).Item("PartShapeDone")
				dr("FillerQty") = Utilities.CheckNull(pdr("FillerQty"), rcMiscFunctions.clsUtility.nVarType.vbNumber, Nothing)
				' A new row's NestPartRotation is DBNull unless the column has a default, so it
				' normally becomes "Same as Material".
				dr("NestPartRotation") = IIf(IsDBNull(dr("NestPartRotation")), "Same as Material", dr("NestPartRotation"))

				Data.ds.Tables("PartRecords").Rows.Add(dr)
				view = Nothing
#End Region


#Region "Now OK - Now Check for and Add Composite Vars"
				' Counting down keeps the indexes of rows not yet visited unchanged when Delete
				' takes a row out of the collection. Matched rows are deleted from the caller's
				' VarItems table, so a variable row attaches to one part rather than to every part
				' that shares its Expansion10 value, as happens in Option #1.
				For nVCount = dt.Rows.Count - 1 To 0 Step -1
					System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

					If dt.Rows(nVCount).Item("PartGUID") = psVarPartGUID Then
						Dim tagView As DataView = Data.dvTagVars

						dr = Data.ds.Tables("TagVars").NewRow

						dr("TaggedVarGUID") = Utilities.ReturnGUID
						dr("PartGUID") = psPartGUID
						dr("VarName") = dt.Rows(nVCount).Item("VarName")
						dr("VarValue") = ""
						dr("VarFormula") = dt.Rows(nVCount).Item("VarValue")

						Data.ds.Tables("TagVars").Rows.Add(dr)
						tagView = Nothing

						dt.Rows(nVCount).Delete()
					End If
				Next
#End Region
			End If

			Exit Function
		Catch ex As Exception
			ErrorWrapper(ex.Message, ex.StackTrace, ex.ToString, System.Reflection.MethodBase.GetCurrentMethod.Name)
		End Try
	End Function
	''' <summary>
	''' Reads NameSpace1–5 from the first row visible in dvJobRecords, so any RowFilter on that view
	''' decides which job is used. Values 2–5 whose trimmed length is 1 get a leading "0". For
	''' example, "A", "7", "12", "", "3" gives "A" &amp; "07" &amp; "12" &amp; "" &amp; "03" =
	''' "A071203".
	''' </summary>
	Private Function GenNameKey() As String
		On Error GoTo GenNameKey_err
		Dim psd2, psd3, psd4, psd5 As String
		Select Case Trim(Data.dvJobRecords.Item(0).Item("NameSpace2")).Length
			Case 1
				psd2 = "0" & Data.dvJobRecords.Item(0).Item("NameSpace2")
			Case Else
				psd2 = Data.dvJobRecords.Item(0).Item("NameSpace2")
		End Select
		Select Case Trim(Data.dvJobRecords.Item(0).Item("NameSpace3")).Length
			Case 1
				psd3 = "0" & Data.dvJobRecords.Item(0).Item("NameSpace3")
			Case Else
				psd3 = Data.dvJobRecords.Item(0).Item("NameSpace3")
		End Select
		Select Case Trim(Data.dvJobRecords.Item(0).Item("NameSpace4")).Length
			Case 1
				psd4 = "0" & Data.dvJobRecords.Item(0).Item("NameSpace4")
			Case Else
				psd4 = Data.dvJobRecords.Item(0).Item("NameSpace4")
		End Select
		Select Case Trim(Data.dvJobRecords.Item(0).Item("NameSpace5")).Length
			Case 1
				psd5 = "0" & Data.dvJobRecords.Item(0).Item("NameSpace5")
			Case Else
				psd5 = Data.dvJobRecords.Item(0).Item("NameSpace5")
		End Select

		Return Data.dvJobRecords.Item(0).Item("NameSpace1") & psd2 & psd3 & psd4 & psd5

' On an error the function returns its own return variable, which is still Nothing at that point,
' so GenPartName receives no name-space key.
GenNameKey_err:
		Return GenNameKey
	End Function
#End Region
#End Region

End Module
