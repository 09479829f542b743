Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports rcAcad2012.RC2012
Imports rcAcad2011.RC2011
Imports rcAcad2010.RC2010
Imports rcAcad2009.RC2009
Imports rcAcad2008.RC2008
Imports SelleNex.JobsDag
Imports System.Runtime.InteropServices
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainExpert))
        '
        'RadioButton86
        '
        Me.RadioButton86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton86.Location = New System.Drawing.Point(11, 16)
        Me.RadioButton86.Name = "RadioButton86"
        Me.RadioButton86.Size = New System.Drawing.Size(39, 17)
        Me.RadioButton86.TabIndex = 9
        Me.RadioButton86.TabStop = True
        Me.RadioButton86.Text = "Off"
        Me.RadioButton86.UseVisualStyleBackColor = True
        '
        'TextBox12
        '
        Me.TextBox12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox12.Location = New System.Drawing.Point(160, 43)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(100, 20)
        Me.TextBox12.TabIndex = 8
        Me.TextBox12.Text = "TextBox12"
        '
        'TextBox13
        '
        Me.TextBox13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox13.Location = New System.Drawing.Point(160, 117)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(100, 20)
        Me.TextBox13.TabIndex = 7
        Me.TextBox13.Text = "TextBox13"
        '
        'TextBox14
        '
        Me.TextBox14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox14.Location = New System.Drawing.Point(160, 93)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(100, 20)
        Me.TextBox14.TabIndex = 6
        Me.TextBox14.Text = "TextBox14"
        '
        'TextBox15
        '
        Me.TextBox15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox15.Location = New System.Drawing.Point(160, 69)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(100, 20)
        Me.TextBox15.TabIndex = 5
        Me.TextBox15.Text = "TextBox15"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(8, 120)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(152, 23)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Maximum Bridges Per Part"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(8, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(152, 23)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Minimum Bridge Angle"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(8, 72)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(152, 23)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Minimum Corner Offset"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(8, 48)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(152, 23)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Bridge Width"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Label17)
        Me.GroupBox15.Controls.Add(Me.RadioButton87)
        Me.GroupBox15.Controls.Add(Me.RadioButton88)
        Me.GroupBox15.Controls.Add(Me.RadioButton89)
        Me.GroupBox15.Controls.Add(Me.RadioButton90)
        Me.GroupBox15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox15.Location = New System.Drawing.Point(256, 224)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(224, 100)
        Me.GroupBox15.TabIndex = 9
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Sheet Origin"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(56, 40)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(112, 32)
        Me.Label17.TabIndex = 4
        '
        'RadioButton87
        '
        Me.RadioButton87.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton87.Location = New System.Drawing.Point(168, 72)
        Me.RadioButton87.Name = "RadioButton87"
        Me.RadioButton87.Size = New System.Drawing.Size(16, 24)
        Me.RadioButton87.TabIndex = 3
        '
        'RadioButton88
        '
        Me.RadioButton88.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton88.Location = New System.Drawing.Point(48, 72)
        Me.RadioButton88.Name = "RadioButton88"
        Me.RadioButton88.Size = New System.Drawing.Size(16, 24)
        Me.RadioButton88.TabIndex = 2
        '
        'RadioButton89
        '
        Me.RadioButton89.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton89.Location = New System.Drawing.Point(168, 16)
        Me.RadioButton89.Name = "RadioButton89"
        Me.RadioButton89.Size = New System.Drawing.Size(16, 24)
        Me.RadioButton89.TabIndex = 1
        '
        'RadioButton90
        '
        Me.RadioButton90.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton90.Location = New System.Drawing.Point(48, 16)
        Me.RadioButton90.Name = "RadioButton90"
        Me.RadioButton90.Size = New System.Drawing.Size(16, 24)
        Me.RadioButton90.TabIndex = 0
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Label16)
        Me.GroupBox16.Controls.Add(Me.RadioButton91)
        Me.GroupBox16.Controls.Add(Me.RadioButton92)
        Me.GroupBox16.Controls.Add(Me.RadioButton93)
        Me.GroupBox16.Controls.Add(Me.RadioButton94)
        Me.GroupBox16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox16.Location = New System.Drawing.Point(256, 120)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(224, 100)
        Me.GroupBox16.TabIndex = 7
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Nesting Start Point"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(56, 40)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(112, 32)
        Me.Label16.TabIndex = 9
        '
        'RadioButton91
        '
        Me.RadioButton91.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton91.Location = New System.Drawing.Point(168, 72)
        Me.RadioButton91.Name = "RadioButton91"
        Me.RadioButton91.Size = New System.Drawing.Size(16, 24)
        Me.RadioButton91.TabIndex = 8
        '
        'RadioButton92
        '
        Me.RadioButton92.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton92.Location = New System.Drawing.Point(48, 72)
        Me.RadioButton92.Name = "RadioButton92"
        Me.RadioButton92.Size = New System.Drawing.Size(16, 24)
        Me.RadioButton92.TabIndex = 7
        '
        'RadioButton93
        '
        Me.RadioButton93.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton93.Location = New System.Drawing.Point(168, 16)
        Me.RadioButton93.Name = "RadioButton93"
        Me.RadioButton93.Size = New System.Drawing.Size(16, 24)
        Me.RadioButton93.TabIndex = 6
        '
        'RadioButton94
        '
        Me.RadioButton94.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton94.Location = New System.Drawing.Point(48, 16)
        Me.RadioButton94.Name = "RadioButton94"
        Me.RadioButton94.Size = New System.Drawing.Size(16, 24)
        Me.RadioButton94.TabIndex = 5
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.RadioButton95)
        Me.GroupBox17.Controls.Add(Me.RadioButton96)
        Me.GroupBox17.Controls.Add(Me.RadioButton97)
        Me.GroupBox17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox17.Location = New System.Drawing.Point(256, 16)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(224, 96)
        Me.GroupBox17.TabIndex = 6
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Packing Direction Control"
        '
        'RadioButton95
        '
        Me.RadioButton95.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton95.Location = New System.Drawing.Point(16, 64)
        Me.RadioButton95.Name = "RadioButton95"
        Me.RadioButton95.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton95.TabIndex = 2
        Me.RadioButton95.Text = "Vertical Packing"
        '
        'RadioButton96
        '
        Me.RadioButton96.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton96.Location = New System.Drawing.Point(16, 40)
        Me.RadioButton96.Name = "RadioButton96"
        Me.RadioButton96.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton96.TabIndex = 1
        Me.RadioButton96.Text = "Horizontal Packing"
        '
        'RadioButton97
        '
        Me.RadioButton97.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton97.Location = New System.Drawing.Point(16, 16)
        Me.RadioButton97.Name = "RadioButton97"
        Me.RadioButton97.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton97.TabIndex = 0
        Me.RadioButton97.Text = "Auto"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.ComboBox5)
        Me.GroupBox18.Controls.Add(Me.Label20)
        Me.GroupBox18.Controls.Add(Me.ComboBox6)
        Me.GroupBox18.Controls.Add(Me.Label21)
        Me.GroupBox18.Controls.Add(Me.GroupBox19)
        Me.GroupBox18.Controls.Add(Me.GroupBox20)
        Me.GroupBox18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox18.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(232, 263)
        Me.GroupBox18.TabIndex = 5
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Nested Layout Presentation"
        '
        'ComboBox5
        '
        Me.ComboBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox5.Location = New System.Drawing.Point(96, 205)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox5.TabIndex = 3
        Me.ComboBox5.Text = "ComboBox5"
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(16, 208)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(100, 23)
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "Accuracy"
        '
        'ComboBox6
        '
        Me.ComboBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox6.Location = New System.Drawing.Point(97, 232)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox6.TabIndex = 4
        Me.ComboBox6.Text = "ComboBox6"
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(16, 235)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(96, 23)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "Measurement"
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.TextBox16)
        Me.GroupBox19.Controls.Add(Me.Label22)
        Me.GroupBox19.Controls.Add(Me.CheckBox12)
        Me.GroupBox19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox19.Location = New System.Drawing.Point(16, 120)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(200, 80)
        Me.GroupBox19.TabIndex = 1
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Summary Report"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(80, 45)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(100, 20)
        Me.TextBox16.TabIndex = 2
        Me.TextBox16.Text = "TextBox16"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(8, 48)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(100, 23)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "Text Size"
        '
        'CheckBox12
        '
        Me.CheckBox12.Location = New System.Drawing.Point(8, 16)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(168, 24)
        Me.CheckBox12.TabIndex = 0
        Me.CheckBox12.Text = "Include Summary Report"
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.TextBox17)
        Me.GroupBox20.Controls.Add(Me.Label23)
        Me.GroupBox20.Controls.Add(Me.CheckBox13)
        Me.GroupBox20.Controls.Add(Me.CheckBox14)
        Me.GroupBox20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox20.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox20.TabIndex = 0
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Labels"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(80, 69)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(100, 20)
        Me.TextBox17.TabIndex = 3
        Me.TextBox17.Text = "TextBox17"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 72)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 23)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Text Size"
        '
        'CheckBox13
        '
        Me.CheckBox13.Location = New System.Drawing.Point(8, 40)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(136, 24)
        Me.CheckBox13.TabIndex = 1
        Me.CheckBox13.Text = "Label Repeated Parts"
        '
        'CheckBox14
        '
        Me.CheckBox14.Location = New System.Drawing.Point(8, 16)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(136, 24)
        Me.CheckBox14.TabIndex = 0
        Me.CheckBox14.Text = "Label Parts"
        '
        'CheckBox15
        '
        Me.CheckBox15.Location = New System.Drawing.Point(8, 392)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(224, 24)
        Me.CheckBox15.TabIndex = 4
        Me.CheckBox15.Text = "Display Repeated Layouts"
        '
        'chkSaveGeometry
        '
        Me.chkSaveGeometry.Location = New System.Drawing.Point(8, 368)
        Me.chkSaveGeometry.Name = "chkSaveGeometry"
        Me.chkSaveGeometry.Size = New System.Drawing.Size(224, 24)
        Me.chkSaveGeometry.TabIndex = 3
        Me.chkSaveGeometry.Text = "Save Geometry In Nested Sheets"
        '
        'CheckBox16
        '
        Me.CheckBox16.Location = New System.Drawing.Point(8, 344)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(224, 24)
        Me.CheckBox16.TabIndex = 2
        Me.CheckBox16.Text = "Save AutoNEST Parts and Tasks"
        '
        'CheckBox17
        '
        Me.CheckBox17.Location = New System.Drawing.Point(8, 320)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(224, 24)
        Me.CheckBox17.TabIndex = 1
        Me.CheckBox17.Text = "Save Nests or Parts as Drawings"
        '
        'CheckBox18
        '
        Me.CheckBox18.Location = New System.Drawing.Point(8, 296)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(224, 24)
        Me.CheckBox18.TabIndex = 0
        Me.CheckBox18.Text = "Use AutoNest Font Settings"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox21)
        Me.TabPage6.Controls.Add(Me.TextBox29)
        Me.TabPage6.Controls.Add(Me.GroupBox24)
        Me.TabPage6.Controls.Add(Me.CheckBox20)
        Me.TabPage6.Controls.Add(Me.Label41)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(792, 446)
        Me.TabPage6.TabIndex = 4
        Me.TabPage6.Text = "Part Settings"
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.TextBox18)
        Me.GroupBox21.Controls.Add(Me.TextBox19)
        Me.GroupBox21.Controls.Add(Me.TextBox20)
        Me.GroupBox21.Controls.Add(Me.TextBox21)
        Me.GroupBox21.Controls.Add(Me.TextBox22)
        Me.GroupBox21.Controls.Add(Me.TextBox23)
        Me.GroupBox21.Controls.Add(Me.TextBox24)
        Me.GroupBox21.Controls.Add(Me.TextBox25)
        Me.GroupBox21.Controls.Add(Me.TextBox26)
        Me.GroupBox21.Controls.Add(Me.TextBox27)
        Me.GroupBox21.Controls.Add(Me.TextBox28)
        Me.GroupBox21.Controls.Add(Me.Label30)
        Me.GroupBox21.Controls.Add(Me.Label29)
        Me.GroupBox21.Controls.Add(Me.Label28)
        Me.GroupBox21.Controls.Add(Me.Label27)
        Me.GroupBox21.Controls.Add(Me.Label26)
        Me.GroupBox21.Controls.Add(Me.Label25)
        Me.GroupBox21.Controls.Add(Me.Label24)
        Me.GroupBox21.Controls.Add(Me.Label32)
        Me.GroupBox21.Controls.Add(Me.Label33)
        Me.GroupBox21.Controls.Add(Me.Label34)
        Me.GroupBox21.Controls.Add(Me.Label35)
        Me.GroupBox21.Controls.Add(Me.Label36)
        Me.GroupBox21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox21.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(480, 208)
        Me.GroupBox21.TabIndex = 48
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Customize Field Captions for Parts"
        '
        'TextBox18
        '
        Me.TextBox18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox18.Location = New System.Drawing.Point(352, 149)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(100, 20)
        Me.TextBox18.TabIndex = 70
        Me.TextBox18.Text = "TextBox18"
        '
        'TextBox19
        '
        Me.TextBox19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox19.Location = New System.Drawing.Point(352, 125)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(100, 20)
        Me.TextBox19.TabIndex = 69
        Me.TextBox19.Text = "TextBox19"
        '
        'TextBox20
        '
        Me.TextBox20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox20.Location = New System.Drawing.Point(352, 101)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(100, 20)
        Me.TextBox20.TabIndex = 68
        Me.TextBox20.Text = "TextBox20"
        '
        'TextBox21
        '
        Me.TextBox21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox21.Location = New System.Drawing.Point(352, 77)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(100, 20)
        Me.TextBox21.TabIndex = 67
        Me.TextBox21.Text = "TextBox21"
        '
        'TextBox22
        '
        Me.TextBox22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox22.Location = New System.Drawing.Point(352, 53)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(100, 20)
        Me.TextBox22.TabIndex = 66
        Me.TextBox22.Text = "TextBox22"
        '
        'TextBox23
        '
        Me.TextBox23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox23.Location = New System.Drawing.Point(120, 173)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(100, 20)
        Me.TextBox23.TabIndex = 65
        Me.TextBox23.Text = "TextBox23"
        '
        'TextBox24
        '
        Me.TextBox24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox24.Location = New System.Drawing.Point(120, 149)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(100, 20)
        Me.TextBox24.TabIndex = 64
        Me.TextBox24.Text = "TextBox24"
        '
        'TextBox25
        '
        Me.TextBox25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox25.Location = New System.Drawing.Point(120, 125)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(100, 20)
        Me.TextBox25.TabIndex = 63
        Me.TextBox25.Text = "TextBox25"
        '
        'TextBox26
        '
        Me.TextBox26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox26.Location = New System.Drawing.Point(120, 101)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(100, 20)
        Me.TextBox26.TabIndex = 62
        Me.TextBox26.Text = "TextBox26"
        '
        'TextBox27
        '
        Me.TextBox27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox27.Location = New System.Drawing.Point(120, 77)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(100, 20)
        Me.TextBox27.TabIndex = 61
        Me.TextBox27.Text = "TextBox27"
        '
        'TextBox28
        '
        Me.TextBox28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox28.Location = New System.Drawing.Point(120, 53)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(100, 20)
        Me.TextBox28.TabIndex = 60
        Me.TextBox28.Text = "TextBox28"
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(248, 152)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(100, 23)
        Me.Label30.TabIndex = 59
        Me.Label30.Text = "Label Field 4"
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(248, 128)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(100, 23)
        Me.Label29.TabIndex = 58
        Me.Label29.Text = "Label Field 3"
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(248, 104)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(100, 23)
        Me.Label28.TabIndex = 57
        Me.Label28.Text = "Label Field 2"
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(248, 80)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(100, 23)
        Me.Label27.TabIndex = 56
        Me.Label27.Text = "Label Field 1"
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(248, 56)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(100, 23)
        Me.Label26.TabIndex = 55
        Me.Label26.Text = "Record Description"
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(16, 176)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(100, 23)
        Me.Label25.TabIndex = 54
        Me.Label25.Text = "Record Z-Dim"
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(16, 152)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(100, 23)
        Me.Label24.TabIndex = 53
        Me.Label24.Text = "Record Y-Dim"
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(16, 128)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(100, 23)
        Me.Label32.TabIndex = 52
        Me.Label32.Text = "Record X-Dim"
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(16, 104)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(100, 23)
        Me.Label33.TabIndex = 51
        Me.Label33.Text = "Record Quantity"
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(16, 80)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(100, 23)
        Me.Label34.TabIndex = 50
        Me.Label34.Text = "Record Material"
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(16, 56)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(100, 23)
        Me.Label35.TabIndex = 49
        Me.Label35.Text = "Record Entry"
        '
        'Label36
        '
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(16, 16)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(344, 32)
        Me.Label36.TabIndex = 48
        Me.Label36.Text = "Please specify the label captions that you would like to use on the Record List f" & _
            "orm and the Record Properties form for each field."
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(383, 265)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(40, 20)
        Me.TextBox29.TabIndex = 11
        Me.TextBox29.Text = "TextBox29"
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.RadioButton98)
        Me.GroupBox24.Controls.Add(Me.RadioButton99)
        Me.GroupBox24.Controls.Add(Me.Label40)
        Me.GroupBox24.Controls.Add(Me.CheckBox19)
        Me.GroupBox24.Controls.Add(Me.RadioButton100)
        Me.GroupBox24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox24.Location = New System.Drawing.Point(8, 224)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(262, 132)
        Me.GroupBox24.TabIndex = 10
        Me.GroupBox24.TabStop = False
        Me.GroupBox24.Text = "Part Nesting Options"
        '
        'RadioButton98
        '
        Me.RadioButton98.AutoSize = True
        Me.RadioButton98.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton98.Location = New System.Drawing.Point(19, 19)
        Me.RadioButton98.Name = "RadioButton98"
        Me.RadioButton98.Size = New System.Drawing.Size(165, 17)
        Me.RadioButton98.TabIndex = 13
        Me.RadioButton98.TabStop = True
        Me.RadioButton98.Text = "Nest and Code As Single Part"
        Me.RadioButton98.UseVisualStyleBackColor = True
        '
        'RadioButton99
        '
        Me.RadioButton99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton99.Location = New System.Drawing.Point(19, 74)
        Me.RadioButton99.Name = "RadioButton99"
        Me.RadioButton99.Size = New System.Drawing.Size(232, 24)
        Me.RadioButton99.TabIndex = 10
        Me.RadioButton99.Text = "Nest Part"
        '
        'Label40
        '
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(35, 60)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(216, 23)
        Me.Label40.TabIndex = 11
        Me.Label40.Text = "*This will disable ShapeDone for this Part"
        '
        'CheckBox19
        '
        Me.CheckBox19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox19.Location = New System.Drawing.Point(19, 98)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(232, 24)
        Me.CheckBox19.TabIndex = 12
        Me.CheckBox19.Text = "Use ShapeDone"
        '
        'RadioButton100
        '
        Me.RadioButton100.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton100.Location = New System.Drawing.Point(19, 42)
        Me.RadioButton100.Name = "RadioButton100"
        Me.RadioButton100.Size = New System.Drawing.Size(232, 24)
        Me.RadioButton100.TabIndex = 11
        Me.RadioButton100.Text = "Code as Single Part"
        '
        'CheckBox20
        '
        Me.CheckBox20.Location = New System.Drawing.Point(287, 236)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(192, 24)
        Me.CheckBox20.TabIndex = 8
        Me.CheckBox20.Text = "StartPoint on longest side of part"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(287, 268)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(100, 23)
        Me.Label41.TabIndex = 2
        Me.Label41.Text = "Default Quantity"
        '
        'tmGarbage
        '
        Me.tmGarbage.Interval = 5000
        '
        'frmMainExpert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 660)
        Me.ControlBox = False
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.Panel4)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMainExpert"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.tpKnowledge.ResumeLayout(False)
        Me.tpKnowledge.PerformLayout()
        Me.cmnuKnowledges.ResumeLayout(False)
        Me.cmnuMaterials.ResumeLayout(False)
        Me.cmnuDoits.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tpDGParts.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgTaggedVars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgParts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuDgParts.ResumeLayout(False)
        Me.tpJobSettings.ResumeLayout(False)
        Me.tpJobSettings.PerformLayout()
        Me.gbPartDefaults.ResumeLayout(False)
        Me.gbPartDefaults.PerformLayout()
        Me.gbPSNestingOptions.ResumeLayout(False)
        Me.gbPSNestingOptions.PerformLayout()
        Me.tpNesting.ResumeLayout(False)
        Me.tpNesting.PerformLayout()
        Me.gbNSheetOrigin.ResumeLayout(False)
        Me.gbNNestingStartPoint.ResumeLayout(False)
        Me.gbNPackingDirection.ResumeLayout(False)
        Me.gbNLayoutPresentation.ResumeLayout(False)
        Me.gbNLayoutPresentation.PerformLayout()
        Me.gbNReport.ResumeLayout(False)
        Me.gbNReport.PerformLayout()
        Me.gbNLabels.ResumeLayout(False)
        Me.gbNLabels.PerformLayout()
        Me.tpAdvancedNesting.ResumeLayout(False)
        Me.tpAdvancedNesting.PerformLayout()
        Me.gbAdvNestLayoutPresentation.ResumeLayout(False)
        Me.gbAdvNestLayoutPresentation.PerformLayout()
        Me.gbNestingBridge.ResumeLayout(False)
        Me.gbNestingBridge.PerformLayout()
        Me.tpDynVars.ResumeLayout(False)
        CType(Me.dgDynamicVars, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuDynVars.ResumeLayout(False)
        Me.tpPrintingAndLabels.ResumeLayout(False)
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        Me.gbPLPrinting.ResumeLayout(False)
        Me.gbPLPrinting.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.tpReports.ResumeLayout(False)
        Me.tpReports.PerformLayout()
        Me.gbPNS5.ResumeLayout(False)
        Me.gbPNS5.PerformLayout()
        Me.gbPNS4.ResumeLayout(False)
        Me.gbPNS4.PerformLayout()
        Me.gbPNS3.ResumeLayout(False)
        Me.gbPNS3.PerformLayout()
        Me.gbPNS2.ResumeLayout(False)
        Me.gbPNS2.PerformLayout()
        Me.gbPNS1.ResumeLayout(False)
        Me.tpOutputFiles.ResumeLayout(False)
        Me.tpOutputFiles.PerformLayout()
        Me.gbOFS5.ResumeLayout(False)
        Me.gbOFS4.ResumeLayout(False)
        Me.gbOFS3.ResumeLayout(False)
        Me.gbOFS2.ResumeLayout(False)
        Me.gbOFS1.ResumeLayout(False)
        Me.tpResults.ResumeLayout(False)
        CType(Me.dgLogEntries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuLogEntries.ResumeLayout(False)
        Me.tpLabelDesigner.ResumeLayout(False)
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox25.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.cmnuLblNestId.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.tsJobs.ResumeLayout(False)
        Me.tsJobs.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.tcPreview_Know, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcPreview_Know.ResumeLayout(False)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.cmnuKnowledgesSec.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox24.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
