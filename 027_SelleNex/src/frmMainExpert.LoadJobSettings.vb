Option Strict Off
Option Explicit On

Imports System.io

Imports rcGLOBALS.modGlobals
Imports rcGLOBALS.modGlobalExpert

Imports rcAcad2008.modAutoCAD
Imports rcAcad2008.modAutoCADExpert

Imports rcAcad2009.modAutoCAD
Imports rcAcad2009.modAutoCADExpert

Imports rcAcad2010.modAutoCAD
Imports rcAcad2010.modAutoCADExpert

Imports rcAcad2011.modAutoCAD
Imports rcAcad2011.modAutoCADExpert


Imports rcAcad2012.modAutoCAD
Imports rcAcad2012.modAutoCADExpert

Imports rcIWPackAndGo.modPackAndGo
Imports rcIWPackAndGo.modPackAndGoExpert

Imports rcZip.modRCZip

Imports rcFileGen.modFileGen

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Partial Public Class frmMainExpert
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Fills the job settings controls from row 0 of dvJobRecords. When the view has no rows,
	''' nothing here runs and every control keeps the state it had before.
	''' </summary>
	Private Sub LoadData()

        'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If modStartUp.Data.dvJobRecords.Count > 0 Then


            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("UsePrimaryPost"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkUsePrimaryPost.Checked = modStartUp.Data.dvJobRecords(0)("UsePrimaryPost")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("DXFLaser"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkDXFLaser.Checked = modStartUp.Data.dvJobRecords(0)("DXFLaser")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("ShapeDone"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkEnableShapeDone.Checked = modStartUp.Data.dvJobRecords(0)("ShapeDone")


            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkRenameLayers.Checked = CBool(modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("RenameLayers"), rcMiscFunctions.clsUtility.nVarType.iByte))
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtAreaTolerance.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("SmallArea"), rcMiscFunctions.clsUtility.nVarType.iByte)
            ' Only the enabled state follows RenameLayers. The tolerance text was loaded just
            ' above in both cases, so a stored SmallArea is kept and shown even while the box is
            ' disabled.
            If chkRenameLayers.Checked = True Then
                lblAreaTolerance.Enabled = True
                ' Label and text box are enabled together so the caption never looks active over a
                ' disabled field, or the reverse.
                txtAreaTolerance.Enabled = True
            Else
                lblAreaTolerance.Enabled = False
                ' Disabled, not cleared: the stored SmallArea stays in the box for when layer
                ' renaming is switched back on.
                txtAreaTolerance.Enabled = False
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkAssemblyUseMasterSettings.Checked = CBool(modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("AssemblyUseMasterSettings"), rcMiscFunctions.clsUtility.nVarType.iByte))

            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace1"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If modStartUp.Data.dvJobRecords(0)("NameSpace1") = 1 Then
                ' Name slot 1 has only two codes: 1 selects part name and 2 selects part number.
                ' Any other stored value leaves both slot 1 options as they were before this call.
                optS1PartName.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace1"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace1") = 2 Then
                ' Code 2 means part number in every name slot; keep the codes the same across
                ' slots 1 to 5.
                optS1PartNumber.Checked = True
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If modStartUp.Data.dvJobRecords(0)("NameSpace2") = 1 Then
                ' Slots 2 to 5 share one code table: 1 part name, 2 part number, 3 material, 4 to
                ' 6 the X, Y and Z dimensions, 7 quantity, 8 none, 9 job name, and 10 to 13 Label1
                ' to Label4.
                optS2PartName.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace2") = 2 Then
                optS2PartNumber.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace2") = 3 Then
                optS2Material.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace2") = 4 Then
                optS2XDim.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace2") = 5 Then
                optS2YDim.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace2") = 6 Then
                optS2ZDim.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace2") = 7 Then
                optS2Quantity.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace2") = 9 Then
                ' Code 9 is tested before 8. Each branch is an exact equality test, so the order
                ' of the ElseIf arms does not change the result.
                optS2JobName.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace2") = 8 Then
                ' Code 8 is the none choice for a slot, even though it sits in the middle of the
                ' numbering.
                optS2None.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace2") = 10 Then
                ' Codes 10 to 13 pick the four generic label options in order. For example, a
                ' stored 12 checks the Label3 option of the slot.
                optS2Label1.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace2") = 11 Then
                optS2Label2.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace2") = 12 Then
                optS2Label3.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace2") = 13 Then
                optS2Label4.Checked = True
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If modStartUp.Data.dvJobRecords(0)("NameSpace3") = 1 Then
                ' Same code table as slot 2; see the notes there.
                optS3PartName.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace3") = 2 Then
                optS3PartNumber.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace3") = 3 Then
                optS3Material.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace3") = 4 Then
                optS3XDim.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace3") = 5 Then
                optS3YDim.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace3") = 6 Then
                optS3ZDim.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace3") = 7 Then
                optS3Quantity.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace3") = 9 Then
                optS3JobName.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace3") = 8 Then
                optS3None.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace3") = 10 Then
                optS3Label1.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace3") = 11 Then
                optS3Label2.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace3") = 12 Then
                optS3Label3.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace3") = 13 Then
                optS3Label4.Checked = True
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If modStartUp.Data.dvJobRecords(0)("NameSpace4") = 1 Then
                ' Same code table as slot 2; see the notes there.
                optS4PartName.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace4") = 2 Then
                optS4PartNumber.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace4") = 3 Then
                optS4Material.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace4") = 4 Then
                optS4XDim.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace4") = 5 Then
                optS4YDim.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace4") = 6 Then
                optS4ZDim.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace4") = 7 Then
                optS4Quantity.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace4") = 9 Then
                optS4JobName.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace4") = 8 Then
                optS4None.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace4") = 10 Then
                optS4Label1.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace4") = 11 Then
                optS4Label2.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace4") = 12 Then
                optS4Label3.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace4") = 13 Then
                optS4Label4.Checked = True
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If modStartUp.Data.dvJobRecords(0)("NameSpace5") = 1 Then
                ' Same code table as slot 2; see the notes there.
                optS5PartName.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace5") = 2 Then
                optS5PartNumber.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace5") = 3 Then
                optS5Material.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace5") = 4 Then
                optS5XDim.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace5") = 5 Then
                optS5YDim.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace5") = 6 Then
                optS5ZDim.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace5") = 7 Then
                optS5Quantity.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace5") = 9 Then
                optS5JobName.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace5") = 8 Then
                optS5None.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace5") = 10 Then
                optS5Label1.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace5") = 11 Then
                optS5Label2.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace5") = 12 Then
                optS5Label3.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("NameSpace5") = 13 Then
                optS5Label4.Checked = True
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("Delimiter2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtCustomDelimiter2.Text = modStartUp.Data.dvJobRecords(0)("Delimiter2")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("Delimiter3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtCustomDelimiter3.Text = modStartUp.Data.dvJobRecords(0)("Delimiter3")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("Delimiter4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtCustomDelimiter4.Text = modStartUp.Data.dvJobRecords(0)("Delimiter4")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("Delimiter5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtCustomDelimiter5.Text = modStartUp.Data.dvJobRecords(0)("Delimiter5")


            ' Runs only after all five name slot options and the delimiter boxes hold the record's
            ' values, so it sees the loaded state and not whatever the controls held before this
            ' call.
            GenName()
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("DefaultACADPrinter"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            cboPrinters.Text = modStartUp.Data.dvJobRecords(0)("DefaultACADPrinter")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("PrintNest"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkPrintNests.Checked = modStartUp.Data.dvJobRecords(0)("PrintNest")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("PrintSingleParts"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkPrintNonNested.Checked = modStartUp.Data.dvJobRecords(0)("PrintSingleParts")

            ' A null SheetNumberPersist checks this box. Only a stored value can leave it
            ' unchecked.
            If IsDBNull(modStartUp.Data.dvJobRecords(0)("SheetNumberPersist")) Then
                ' This is the value used when the record predates the field or never had it set.
                chkResetSheetCounter.Checked = True
            Else
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("SheetNumberPersist"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                chkResetSheetCounter.Checked = modStartUp.Data.dvJobRecords(0)("SheetNumberPersist")
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("PrintJobReports"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'

            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkPrintJobReports.Checked = modStartUp.Data.dvJobRecords(0)("PrintJobReports")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("QtyPrintLabel"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkPrintSheetQuantity.Checked = modStartUp.Data.dvJobRecords(0)("QtyPrintLabel")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("PrintSingleBarcode"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkPrintOneBarcodePerSheet.Checked = modStartUp.Data.dvJobRecords(0)("PrintSingleBarcode")


            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkCreateSummaryReport.Checked = CBool(modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("CreateSummaryReport"), rcMiscFunctions.clsUtility.nVarType.iByte))
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtGenericLabel1.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("LabelInfo1"), rcMiscFunctions.clsUtility.nVarType.iString)
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtGenericLabel2.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("LabelInfo2"), rcMiscFunctions.clsUtility.nVarType.iString)
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtGenericLabel3.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("LabelInfo3"), rcMiscFunctions.clsUtility.nVarType.iString)
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtGenericLabel4.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("LabelInfo4"), rcMiscFunctions.clsUtility.nVarType.iString)
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtGenericLabel5.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("LabelInfo5"), rcMiscFunctions.clsUtility.nVarType.iString)
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtGenericLabel6.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("LabelInfo6"), rcMiscFunctions.clsUtility.nVarType.iString)
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtGenericLabel7.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("LabelInfo7"), rcMiscFunctions.clsUtility.nVarType.iString)
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtGenericLabel8.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("LabelInfo8"), rcMiscFunctions.clsUtility.nVarType.iString)

            ' The null test comes first, so the 0 and 1 comparisons below only ever see a stored
            ' value.
            If Not IsDBNull(modStartUp.Data.dvJobRecords(0)("AssemblyLabelsInheritSetting")) Then
                ' Stored 0 selects top-down and 1 selects bottom-up. This block sets a first value
                ' only: the Select on the same field further down runs later, and its result is
                ' the one left on screen.
                If modStartUp.Data.dvJobRecords(0)("AssemblyLabelsInheritSetting") = 0 Then
                    optTopDownLabels.Checked = True
                ElseIf modStartUp.Data.dvJobRecords(0)("AssemblyLabelsInheritSetting") = 1 Then
                    optBottomUp.Checked = True
                Else
                    ' Any other stored number falls back to top-down, the same as null.
                    optTopDownLabels.Checked = True
                End If
            Else
                ' Null also falls back to top-down. This block never writes to the record.
                optTopDownLabels.Checked = True
            End If


            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NCCodeExtension"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtFileExtension.Text = modStartUp.Data.dvJobRecords(0)("NCCodeExtension")

            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace1"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If modStartUp.Data.dvJobRecords(0)("CNCNameSpace1") = 1 Then
                ' CNC file name slots use their own codes, separate from the part name slots: 1
                ' job name, 2 material, 3 first material attribute, 4 Label1, 5 Label2. Here 1 is
                ' job name, while in the part name slots 1 is part name.
                optS1JobNameOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace1"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace1") = 2 Then
                optS1MaterialOut.Checked = True

                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace1"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace1") = 3 Then
                ' Code 3 picks the first material attribute in every CNC slot.
                optS1FirstMaterialAttributeOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace1"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace1") = 4 Then
                ' CNC codes 4 and 5 map to Label1 and Label2 only; the CNC slots have no Label3 or
                ' Label4.
                optS1Label1Out.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace1"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace1") = 5 Then
                optS1Label2Out.Checked = True
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If modStartUp.Data.dvJobRecords(0)("CNCNameSpace2") = 1 Then
                ' Slots 2 to 5 add code 6 for none. Values outside 1 to 6 leave the slot's options
                ' unchanged.
                optS2JobNameOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace2") = 2 Then
                optS2MaterialOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace2") = 3 Then
                optS2FirstMaterialAttributeOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace2") = 4 Then
                optS2Label1Out.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace2") = 5 Then
                optS2Label2Out.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace2"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace2") = 6 Then
                ' 6 is the only CNC code that leaves a slot empty, and slot 1 cannot hold it.
                optS2NoneOut.Checked = True
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If modStartUp.Data.dvJobRecords(0)("CNCNameSpace3") = 1 Then
                ' Same CNC code table as slot 2.
                optS3JobNameOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace3") = 2 Then
                optS3MaterialOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace3") = 3 Then
                optS3FirstMaterialAttributeOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace3") = 4 Then
                optS3Label1Out.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace3") = 5 Then
                optS3Label2Out.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace3"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace3") = 6 Then
                optS3NoneOut.Checked = True
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If modStartUp.Data.dvJobRecords(0)("CNCNameSpace4") = 1 Then
                ' Same CNC code table as slot 2.
                optS4JobNameOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace4") = 2 Then
                optS4MaterialOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace4") = 3 Then
                optS4FirstMaterialAttributeOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace4") = 4 Then
                optS4Label1Out.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace4") = 5 Then
                optS4Label2Out.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace4"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace4") = 6 Then
                optS4NoneOut.Checked = True
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If modStartUp.Data.dvJobRecords(0)("CNCNameSpace5") = 1 Then
                ' Same CNC code table as slot 2.
                optS5JobNameOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace5") = 2 Then
                optS5MaterialOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace5") = 3 Then
                optS5FirstMaterialAttributeOut.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace5") = 4 Then
                optS5Label1Out.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace5") = 5 Then
                optS5Label2Out.Checked = True
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CNCNameSpace5"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ElseIf modStartUp.Data.dvJobRecords(0)("CNCNameSpace5") = 6 Then
                ' Nothing is written back for CNC slots, so an unmatched code stays in the record
                ' unchanged.
                optS5NoneOut.Checked = True
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("DefaultQty"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtDefaultQuantity.Text = modStartUp.Data.dvJobRecords(0)("DefaultQty")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtDefaultFillerQuantity.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("DefaultFillerQty"), rcMiscFunctions.clsUtility.nVarType.iByte)

            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NestAndCodeSinglePart"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            optBoth.Checked = modStartUp.Data.dvJobRecords(0)("NestAndCodeSinglePart")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("CodeAsSinglePart"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            optCodeAsSinglePart.Checked = modStartUp.Data.dvJobRecords(0)("CodeAsSinglePart")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("IsIrregularPart"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            optIrregularStock.Checked = modStartUp.Data.dvJobRecords(0)("IsIrregularPart")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("HasBacksidePart"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            optHasBacksideMacro.Checked = modStartUp.Data.dvJobRecords(0)("HasBacksidePart")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NestPart"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            optNestPart.Checked = modStartUp.Data.dvJobRecords(0)("NestPart")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("PartShapeDone"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkEnableShapeDonePart.Checked = modStartUp.Data.dvJobRecords(0)("PartShapeDone")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("StartPointLong"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkStartOnLongestSide.Checked = modStartUp.Data.dvJobRecords(0)("StartPointLong")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("UseAnestDefaults"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkUseAutoNestFontSettings.Checked = modStartUp.Data.dvJobRecords(0)("UseAnestDefaults")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("SaveNest"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkSaveNestPartsAsDrawings.Checked = modStartUp.Data.dvJobRecords(0)("SaveNest")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("SaveAnestParts"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkSaveAutoNestPartsTasks.Checked = modStartUp.Data.dvJobRecords(0)("SaveAnestParts")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("RepeatedLayout"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkDisplayRepeatedLayouts.Checked = modStartUp.Data.dvJobRecords(0)("RepeatedLayout")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("LabelParts"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkLabelParts.Checked = modStartUp.Data.dvJobRecords(0)("LabelParts")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("LabelRepParts"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkLabelRepeatedParts.Checked = modStartUp.Data.dvJobRecords(0)("LabelRepParts")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("LabelTextSize"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If modStartUp.Data.dvJobRecords(0)("LabelTextSize").ToString = "" Then
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("LabelTextSize"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                modStartUp.Data.dvJobRecords(0)("LabelTextSize") = ".75"
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("LabelTextSize"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtLabelsTextSize.Text = modStartUp.Data.dvJobRecords(0)("LabelTextSize").ToString
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("SummaryReport"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkIncludeSummaryReport.Checked = modStartUp.Data.dvJobRecords(0)("SummaryReport")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("SummaryTextSize"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If modStartUp.Data.dvJobRecords(0)("SummaryTextSize").ToString = "" Then
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("SummaryTextSize"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                modStartUp.Data.dvJobRecords(0)("SummaryTextSize") = ".75"
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("SummaryTextSize"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtSummaryReportTextSize.Text = modStartUp.Data.dvJobRecords(0)("SummaryTextSize").ToString

            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NestHorzSpacing"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'

            If modStartUp.Data.dvJobRecords(0)("NestHorzSpacing").ToString = "" Then
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobDefaults(0)("NestHorzSpacing"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                modStartUp.Data.dvJobRecords(0)("NestHorzSpacing") = modStartUp.Data.dvJobDefaults(0)("NestHorzSpacing")
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobDefaults(0)("NestVertSpacing"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                modStartUp.Data.dvJobRecords(0)("NestVertSpacing") = modStartUp.Data.dvJobDefaults(0)("NestVertSpacing")
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobDefaults(0)("NestLayoutsPerRow"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                modStartUp.Data.dvJobRecords(0)("NestLayoutsPerRow") = modStartUp.Data.dvJobDefaults(0)("NestLayoutsPerRow")
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobDefaults(0)("NestSummaryLength"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                modStartUp.Data.dvJobRecords(0)("NestSummaryLength") = modStartUp.Data.dvJobDefaults(0)("NestSummaryLength")
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobDefaults(0)("NestSummaryLocation"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                modStartUp.Data.dvJobRecords(0)("NestSummaryLocation") = modStartUp.Data.dvJobDefaults(0)("NestSummaryLocation")
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NestHorzSpacing"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtNestHorzSpacing.Text = modStartUp.Data.dvJobRecords(0)("NestHorzSpacing")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NestVertSpacing"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtNestVertSpacing.Text = modStartUp.Data.dvJobRecords(0)("NestVertSpacing")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NestLayoutsPerRow"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtNestLayoutsPerRow.Text = modStartUp.Data.dvJobRecords(0)("NestLayoutsPerRow")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NestSummaryLength"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtNestSummaryLength.Text = modStartUp.Data.dvJobRecords(0)("NestSummaryLength")
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NestSummaryLocation"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            cboNestSummaryLocations.SelectedIndex = modStartUp.Data.dvJobRecords(0)("NestSummaryLocation") - 1


            'UPGRADE_WARNING: Couldn't resolve default property of object Utilities.CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Select Case modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("Accuracy"), rcMiscFunctions.clsUtility.nVarType.iByte)
                ' Accuracy is stored 1-based and the combo index is 0-based, so each index is one
                ' less than the code. For example, a stored 3 selects index 2.
                Case 1
                    ' Code 1 and every unmatched result both land on index 0, so on screen an
                    ' unknown value looks the same as code 1.
                    cboAccuracies.SelectedIndex = 0
                Case 2
                    cboAccuracies.SelectedIndex = 1
                Case 3
                    cboAccuracies.SelectedIndex = 2
                Case 4
                    ' Index 3 is the highest one used here, so the combo must hold at least four
                    ' items, in the same order as codes 1 to 4.
                    cboAccuracies.SelectedIndex = 3
                Case Else
                    ' Only the display is defaulted; the record keeps its original Accuracy value.
                    cboAccuracies.SelectedIndex = 0
            End Select

            'UPGRADE_WARNING: Couldn't resolve default property of object Utilities.CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Select Case modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("MeasurementSystem"), rcMiscFunctions.clsUtility.nVarType.iByte)
                ' MeasurementSystem is stored 0-based and maps straight to the combo index, unlike
                ' Accuracy above. For example, a stored 2 selects index 2.
                Case 0
                    cboMeasurements.SelectedIndex = 0
                Case 1
                    cboMeasurements.SelectedIndex = 1
                Case 2
                    cboMeasurements.SelectedIndex = 2
                Case 3
                    ' The combo must hold at least four items for index 3 to be valid.
                    cboMeasurements.SelectedIndex = 3
                Case Else
                    ' An unmatched value shows index 0, the same as a stored 0, and the record is
                    ' not changed.
                    cboMeasurements.SelectedIndex = 0
            End Select



            'UPGRADE_WARNING: Couldn't resolve default property of object Utilities.CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Select Case modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("PackingDirection"), rcMiscFunctions.clsUtility.nVarType.iByte)
                ' Packing direction codes start at 3: 3 is auto, 4 horizontal, 5 vertical. There
                ' are no meanings for 0 to 2 here.
                Case 3
                    optAuto.Checked = True
                Case 4
                    ' For example, a stored 4 checks horizontal packing.
                    optHorizontalPacking.Checked = True
                Case 5
                    optVerticalPacking.Checked = True
                Case Else
                    ' Anything else, including a null read, shows auto. Nothing is written back,
                    ' unlike NestingStart below.
                    optAuto.Checked = True
            End Select

            ' DBNull.ToString returns an empty string, so this catches a null NestingStart as well
            ' as a blank one and writes "1" before the Select reads it.
            If modStartUp.Data.dvJobRecords(0)("NestingStart").ToString = "" Then
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NestingStart"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                modStartUp.Data.dvJobRecords(0)("NestingStart") = "1"
            End If
            'UPGRADE_WARNING: Couldn't resolve default property of object Utilities.CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Select Case modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("NestingStart"), rcMiscFunctions.clsUtility.nVarType.iByte)
                ' Start corner codes 1 to 4 pick LL, UL, UR and LR in that order. SheetOrgin below
                ' uses the same order.
                Case 1
                    optNestStartPointLL.Checked = True
                Case 2
                    optNestStartPointUL.Checked = True
                Case 3
                    optNestStartPointUR.Checked = True
                Case 4
                    optNestStartPointLR.Checked = True
                ' Case Else is reached for a stored value such as 7. The record is then rewritten
                ' to 1 and LL is checked, so screen and record agree afterwards.
                Case Else 'It's not defined so, we'll default it.
                    'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("NestingStart"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    modStartUp.Data.dvJobRecords(0)("NestingStart") = 1 'Lower Left as the default
                    ' Matches the value just written, so saving without touching this group keeps
                    ' 1.
                    optNestStartPointLL.Checked = True
            End Select

            'UPGRADE_WARNING: Couldn't resolve default property of object Utilities.CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Select Case modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("AssemblyLabelsInheritSetting"), rcMiscFunctions.clsUtility.nVarType.iByte)
                ' Second pass over AssemblyLabelsInheritSetting. It runs after the If block above,
                ' so the option it selects is the one left on screen.
                Case 0
                    optTopDownLabels.Checked = True
                ' Stored 1 selects bottom-up here as well, the same as in the first pass.
                Case 1
                    optBottomUp.Checked = True
                ' Case Else changes the record as well as the display, which the first pass never
                ' does.
                Case Else
                    'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("AssemblyLabelsInheritSetting"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    modStartUp.Data.dvJobRecords(0)("AssemblyLabelsInheritSetting") = 1 'Bottom Up Default
                    ' The option checked here and the value written just above are set
                    ' independently; change both together if the default ever moves.
                    optBottomUp.Checked = True
            End Select

            'UPGRADE_WARNING: Couldn't resolve default property of object Utilities.CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Select Case modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("SheetOrgin"), rcMiscFunctions.clsUtility.nVarType.iByte)
                ' SheetOrgin has no blank-value step before it, unlike NestingStart. Any CheckNull
                ' result outside 1 to 4 lands in Case Else.
                Case 1
                    optSheetOrginLL.Checked = True
                Case 2
                    optSheetOrginUL.Checked = True
                Case 3
                    optSheetOrginUR.Checked = True
                Case 4
                    optSheetOrginLR.Checked = True
                ' For example, a stored 0 is rewritten to 1 and shows LL.
                Case Else 'It's not defined so, we'll default it.
                    'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("SheetOrgin"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    modStartUp.Data.dvJobRecords(0)("SheetOrgin") = 1
                    ' Matches the 1 just written, so screen and record agree.
                    optSheetOrginLL.Checked = True
            End Select

            ' Both flags are read as booleans with no null handling, so both columns need stored
            ' values.
            If Not (modStartUp.Data.dvJobRecords(0)("CommonLine") Or modStartUp.Data.dvJobRecords(0)("Bridge")) Then
                ' Selects off when neither common-line nor bridge cutting is set. The If chain
                ' below sets the final choice in every case.
                optAdvNestOff.Checked = True
            End If

            ' Bridge is tested before CommonLine, so when both flags are set, bridge wins and
            ' common line is not shown.
            If modStartUp.Data.dvJobRecords(0)("Bridge") Then
                optAdvNestBridge.Checked = True
                ' Bridge width, corner offset, angle and per-part count are editable only in this
                ' branch.
                EnableBridgeControls()
            ElseIf modStartUp.Data.dvJobRecords(0)("CommonLine") Then
                optAdvNestCommon.Checked = True
                ' Common-line cutting uses none of the bridge inputs, so they are disabled here as
                ' well.
                DisableBridgeControls()
            Else
                optAdvNestOff.Checked = True
                ' Off also disables the bridge inputs. Only the bridge branch ever enables them.
                DisableBridgeControls()
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtBridgeWidth.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("BridgeWidth"), rcMiscFunctions.clsUtility.nVarType.iByte)
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtMinCornerOffset.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("MinCornerOffset"), rcMiscFunctions.clsUtility.nVarType.iByte)
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtMinBridgeAngle.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("MinAngle"), rcMiscFunctions.clsUtility.nVarType.iByte)
            'UPGRADE_WARNING: Couldn't resolve default property of object CheckNull(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            txtMaxBridgesPerPart.Text = modStartUp.Utilities.CheckNull(modStartUp.Data.dvJobRecords(0)("MinBridgePerPart"), rcMiscFunctions.clsUtility.nVarType.iByte)

            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("OpenCartControlCBOKey"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            cboCartControlKeys.SelectedIndex = IIf(IsDBNull(modStartUp.Data.dvJobRecords(0)("OpenCartControlCBOKey")), "0", modStartUp.Data.dvJobRecords(0)("OpenCartControlCBOKey"))

            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords(0)("BacksideNesting"). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object modStartUp.Data.dvJobRecords.Item(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            chkEnableBacksideNesting.Checked = IIf(IsDBNull(modStartUp.Data.dvJobRecords(0)("BacksideNesting")), False, modStartUp.Data.dvJobRecords(0)("BacksideNesting"))
        End If
    End Sub


End Class
