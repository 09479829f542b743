Option Strict Off
Option Explicit On
Imports System.data.sqlclient
Imports rcADO
Imports rcFileGenerator
Imports rcIWData
Imports Microsoft.VisualBasic.FileIO
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win
Imports rcIWProductionSys
Imports rcIWPayPerVend
Imports rcIWCloud
Imports rcIWPatSys


Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Me.GroupBox5.Text = "Section 5"
        Me.RadioButton1.Location = New System.Drawing.Point(8, 280)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton1.TabIndex = 11
        Me.RadioButton1.Text = "Label 4"
        Me.RadioButton2.Location = New System.Drawing.Point(8, 256)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton2.TabIndex = 10
        Me.RadioButton2.Text = "Label 3"
        Me.RadioButton3.Location = New System.Drawing.Point(8, 232)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton3.TabIndex = 9
        Me.RadioButton3.Text = "Label 2"
        Me.RadioButton4.Location = New System.Drawing.Point(8, 208)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton4.TabIndex = 8
        Me.RadioButton4.Text = "Label 1"
        Me.RadioButton5.Location = New System.Drawing.Point(8, 136)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton5.TabIndex = 5
        Me.RadioButton5.Text = "Z Dim"
        Me.RadioButton6.Location = New System.Drawing.Point(8, 304)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton6.TabIndex = 12
        Me.RadioButton6.Text = "None"
        Me.RadioButton7.Location = New System.Drawing.Point(8, 64)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton7.TabIndex = 2
        Me.RadioButton7.Text = "Material"
        Me.RadioButton8.Location = New System.Drawing.Point(8, 184)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton8.TabIndex = 7
        Me.RadioButton8.Text = "Job Name"
        Me.RadioButton9.Location = New System.Drawing.Point(8, 160)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton9.TabIndex = 6
        Me.RadioButton9.Text = "Quantity"
        Me.RadioButton10.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton10.TabIndex = 1
        Me.RadioButton10.Text = "Part Number"
        Me.RadioButton11.Location = New System.Drawing.Point(8, 88)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton11.TabIndex = 3
        Me.RadioButton11.Text = "X Dim"
        Me.RadioButton12.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton12.TabIndex = 0
        Me.RadioButton12.Text = "Part Name"
        Me.RadioButton13.Location = New System.Drawing.Point(8, 112)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton13.TabIndex = 4
        Me.RadioButton13.Text = "Y Dim"
        Me.TextBox2.Location = New System.Drawing.Point(8, 364)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(80, 20)
        Me.TextBox2.TabIndex = 14
        Me.TextBox2.Text = "TextBox2"
        Me.Label5.Location = New System.Drawing.Point(6, 349)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 23)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Section Prefix"
        Me.GroupBox4.Controls.Add(Me.RadioButton14)
        Me.GroupBox4.Controls.Add(Me.RadioButton15)
        Me.GroupBox4.Controls.Add(Me.RadioButton16)
        Me.GroupBox4.Controls.Add(Me.RadioButton17)
        Me.GroupBox4.Controls.Add(Me.RadioButton18)
        Me.GroupBox4.Controls.Add(Me.RadioButton19)
        Me.GroupBox4.Controls.Add(Me.RadioButton20)
        Me.GroupBox4.Controls.Add(Me.RadioButton21)
        Me.GroupBox4.Controls.Add(Me.RadioButton22)
        Me.GroupBox4.Controls.Add(Me.RadioButton23)
        Me.GroupBox4.Controls.Add(Me.RadioButton24)
        Me.GroupBox4.Controls.Add(Me.RadioButton25)
        Me.GroupBox4.Controls.Add(Me.RadioButton26)
        Me.GroupBox4.Controls.Add(Me.TextBox3)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Location = New System.Drawing.Point(344, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(104, 390)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Section 4"
        Me.RadioButton14.Location = New System.Drawing.Point(8, 280)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton14.TabIndex = 11
        Me.RadioButton14.Text = "Label 4"
        Me.RadioButton15.Location = New System.Drawing.Point(8, 256)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton15.TabIndex = 10
        Me.RadioButton15.Text = "Label 3"
        Me.RadioButton16.Location = New System.Drawing.Point(8, 232)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton16.TabIndex = 9
        Me.RadioButton16.Text = "Label 2"
        Me.RadioButton17.Location = New System.Drawing.Point(8, 208)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton17.TabIndex = 8
        Me.RadioButton17.Text = "Label 1"
        Me.RadioButton18.Location = New System.Drawing.Point(8, 136)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton18.TabIndex = 5
        Me.RadioButton18.Text = "Z Dim"
        Me.RadioButton19.Location = New System.Drawing.Point(8, 304)
        Me.RadioButton19.Name = "RadioButton19"
        Me.RadioButton19.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton19.TabIndex = 12
        Me.RadioButton19.Text = "None"
        Me.RadioButton20.Location = New System.Drawing.Point(8, 64)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton20.TabIndex = 2
        Me.RadioButton20.Text = "Material"
        Me.RadioButton21.Location = New System.Drawing.Point(8, 184)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton21.TabIndex = 7
        Me.RadioButton21.Text = "Job Name"
        Me.RadioButton22.Location = New System.Drawing.Point(8, 160)
        Me.RadioButton22.Name = "RadioButton22"
        Me.RadioButton22.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton22.TabIndex = 6
        Me.RadioButton22.Text = "Quantity"
        Me.RadioButton23.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton23.TabIndex = 1
        Me.RadioButton23.Text = "Part Number"
        Me.RadioButton24.Location = New System.Drawing.Point(8, 88)
        Me.RadioButton24.Name = "RadioButton24"
        Me.RadioButton24.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton24.TabIndex = 3
        Me.RadioButton24.Text = "X Dim"
        Me.RadioButton25.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton25.TabIndex = 0
        Me.RadioButton25.Text = "Part Name"
        Me.RadioButton26.Location = New System.Drawing.Point(8, 112)
        Me.RadioButton26.Name = "RadioButton26"
        Me.RadioButton26.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton26.TabIndex = 4
        Me.RadioButton26.Text = "Y Dim"
        Me.TextBox3.Location = New System.Drawing.Point(8, 364)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(80, 20)
        Me.TextBox3.TabIndex = 14
        Me.TextBox3.Text = "TextBox3"
        Me.Label4.Location = New System.Drawing.Point(6, 349)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 23)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Section Prefix"
        Me.GroupBox3.Controls.Add(Me.RadioButton27)
        Me.GroupBox3.Controls.Add(Me.RadioButton28)
        Me.GroupBox3.Controls.Add(Me.RadioButton29)
        Me.GroupBox3.Controls.Add(Me.RadioButton30)
        Me.GroupBox3.Controls.Add(Me.RadioButton31)
        Me.GroupBox3.Controls.Add(Me.RadioButton32)
        Me.GroupBox3.Controls.Add(Me.RadioButton33)
        Me.GroupBox3.Controls.Add(Me.RadioButton34)
        Me.GroupBox3.Controls.Add(Me.RadioButton35)
        Me.GroupBox3.Controls.Add(Me.RadioButton36)
        Me.GroupBox3.Controls.Add(Me.RadioButton37)
        Me.GroupBox3.Controls.Add(Me.RadioButton38)
        Me.GroupBox3.Controls.Add(Me.RadioButton39)
        Me.GroupBox3.Controls.Add(Me.TextBox4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(232, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(104, 390)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Section 3"
        Me.RadioButton27.Location = New System.Drawing.Point(8, 280)
        Me.RadioButton27.Name = "RadioButton27"
        Me.RadioButton27.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton27.TabIndex = 11
        Me.RadioButton27.Text = "Label 4"
        Me.RadioButton28.Location = New System.Drawing.Point(8, 256)
        Me.RadioButton28.Name = "RadioButton28"
        Me.RadioButton28.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton28.TabIndex = 10
        Me.RadioButton28.Text = "Label 3"
        Me.RadioButton29.Location = New System.Drawing.Point(8, 232)
        Me.RadioButton29.Name = "RadioButton29"
        Me.RadioButton29.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton29.TabIndex = 9
        Me.RadioButton29.Text = "Label 2"
        Me.RadioButton30.Location = New System.Drawing.Point(8, 208)
        Me.RadioButton30.Name = "RadioButton30"
        Me.RadioButton30.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton30.TabIndex = 8
        Me.RadioButton30.Text = "Label 1"
        Me.RadioButton31.Location = New System.Drawing.Point(8, 136)
        Me.RadioButton31.Name = "RadioButton31"
        Me.RadioButton31.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton31.TabIndex = 5
        Me.RadioButton31.Text = "Z Dim"
        Me.RadioButton32.Location = New System.Drawing.Point(8, 304)
        Me.RadioButton32.Name = "RadioButton32"
        Me.RadioButton32.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton32.TabIndex = 12
        Me.RadioButton32.Text = "None"
        Me.RadioButton33.Location = New System.Drawing.Point(8, 64)
        Me.RadioButton33.Name = "RadioButton33"
        Me.RadioButton33.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton33.TabIndex = 2
        Me.RadioButton33.Text = "Material"
        Me.RadioButton34.Location = New System.Drawing.Point(8, 184)
        Me.RadioButton34.Name = "RadioButton34"
        Me.RadioButton34.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton34.TabIndex = 7
        Me.RadioButton34.Text = "Job Name"
        Me.RadioButton35.Location = New System.Drawing.Point(8, 160)
        Me.RadioButton35.Name = "RadioButton35"
        Me.RadioButton35.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton35.TabIndex = 6
        Me.RadioButton35.Text = "Quantity"
        Me.RadioButton36.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton36.Name = "RadioButton36"
        Me.RadioButton36.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton36.TabIndex = 1
        Me.RadioButton36.Text = "Part Number"
        Me.RadioButton37.Location = New System.Drawing.Point(8, 88)
        Me.RadioButton37.Name = "RadioButton37"
        Me.RadioButton37.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton37.TabIndex = 3
        Me.RadioButton37.Text = "X Dim"
        Me.RadioButton38.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton38.Name = "RadioButton38"
        Me.RadioButton38.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton38.TabIndex = 0
        Me.RadioButton38.Text = "Part Name"
        Me.RadioButton39.Location = New System.Drawing.Point(8, 112)
        Me.RadioButton39.Name = "RadioButton39"
        Me.RadioButton39.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton39.TabIndex = 4
        Me.RadioButton39.Text = "Y Dim"
        Me.TextBox4.Location = New System.Drawing.Point(8, 364)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(80, 20)
        Me.TextBox4.TabIndex = 14
        Me.TextBox4.Text = "TextBox4"
        Me.Label3.Location = New System.Drawing.Point(8, 349)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 23)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Section Prefix"
        Me.GroupBox2.Controls.Add(Me.RadioButton40)
        Me.GroupBox2.Controls.Add(Me.RadioButton41)
        Me.GroupBox2.Controls.Add(Me.RadioButton42)
        Me.GroupBox2.Controls.Add(Me.RadioButton43)
        Me.GroupBox2.Controls.Add(Me.TextBox5)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.RadioButton44)
        Me.GroupBox2.Controls.Add(Me.RadioButton45)
        Me.GroupBox2.Controls.Add(Me.RadioButton46)
        Me.GroupBox2.Controls.Add(Me.RadioButton47)
        Me.GroupBox2.Controls.Add(Me.RadioButton48)
        Me.GroupBox2.Controls.Add(Me.RadioButton49)
        Me.GroupBox2.Controls.Add(Me.RadioButton50)
        Me.GroupBox2.Controls.Add(Me.RadioButton51)
        Me.GroupBox2.Controls.Add(Me.RadioButton52)
        Me.GroupBox2.Location = New System.Drawing.Point(120, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(104, 390)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Section 2"
        Me.RadioButton40.Location = New System.Drawing.Point(8, 280)
        Me.RadioButton40.Name = "RadioButton40"
        Me.RadioButton40.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton40.TabIndex = 11
        Me.RadioButton40.Text = "Label 4"
        Me.RadioButton41.Location = New System.Drawing.Point(8, 256)
        Me.RadioButton41.Name = "RadioButton41"
        Me.RadioButton41.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton41.TabIndex = 10
        Me.RadioButton41.Text = "Label 3"
        Me.RadioButton42.Location = New System.Drawing.Point(8, 232)
        Me.RadioButton42.Name = "RadioButton42"
        Me.RadioButton42.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton42.TabIndex = 9
        Me.RadioButton42.Text = "Label 2"
        Me.RadioButton43.Location = New System.Drawing.Point(8, 208)
        Me.RadioButton43.Name = "RadioButton43"
        Me.RadioButton43.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton43.TabIndex = 8
        Me.RadioButton43.Text = "Label 1"
        Me.TextBox5.Location = New System.Drawing.Point(8, 364)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(80, 20)
        Me.TextBox5.TabIndex = 14
        Me.TextBox5.Text = "TextBox5"
        Me.Label2.Location = New System.Drawing.Point(8, 349)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 23)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Section Prefix"
        Me.RadioButton44.Location = New System.Drawing.Point(8, 136)
        Me.RadioButton44.Name = "RadioButton44"
        Me.RadioButton44.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton44.TabIndex = 5
        Me.RadioButton44.Text = "Z Dim"
        Me.RadioButton45.Location = New System.Drawing.Point(8, 304)
        Me.RadioButton45.Name = "RadioButton45"
        Me.RadioButton45.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton45.TabIndex = 12
        Me.RadioButton45.Text = "None"
        Me.RadioButton46.Location = New System.Drawing.Point(8, 64)
        Me.RadioButton46.Name = "RadioButton46"
        Me.RadioButton46.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton46.TabIndex = 2
        Me.RadioButton46.Text = "Material"
        Me.RadioButton47.Location = New System.Drawing.Point(8, 184)
        Me.RadioButton47.Name = "RadioButton47"
        Me.RadioButton47.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton47.TabIndex = 7
        Me.RadioButton47.Text = "Job Name"
        Me.RadioButton48.Location = New System.Drawing.Point(8, 160)
        Me.RadioButton48.Name = "RadioButton48"
        Me.RadioButton48.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton48.TabIndex = 6
        Me.RadioButton48.Text = "Quantity"
        Me.RadioButton49.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton49.Name = "RadioButton49"
        Me.RadioButton49.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton49.TabIndex = 1
        Me.RadioButton49.Text = "Part Number"
        Me.RadioButton50.Location = New System.Drawing.Point(8, 88)
        Me.RadioButton50.Name = "RadioButton50"
        Me.RadioButton50.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton50.TabIndex = 3
        Me.RadioButton50.Text = "X Dim"
        Me.RadioButton51.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton51.Name = "RadioButton51"
        Me.RadioButton51.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton51.TabIndex = 0
        Me.RadioButton51.Text = "Part Name"
        Me.RadioButton52.Location = New System.Drawing.Point(8, 112)
        Me.RadioButton52.Name = "RadioButton52"
        Me.RadioButton52.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton52.TabIndex = 4
        Me.RadioButton52.Text = "Y Dim"
        Me.GroupBox1.Controls.Add(Me.RadioButton53)
        Me.GroupBox1.Controls.Add(Me.RadioButton54)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(104, 390)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Section 1"
        Me.RadioButton53.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton53.Name = "RadioButton53"
        Me.RadioButton53.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton53.TabIndex = 3
        Me.RadioButton53.Text = "Part Number"
        Me.RadioButton54.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton54.Name = "RadioButton54"
        Me.RadioButton54.Size = New System.Drawing.Size(88, 24)
        Me.RadioButton54.TabIndex = 2
        Me.RadioButton54.Text = "Part Name"
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Controls.Add(Me.GroupBox11)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(792, 446)
        Me.TabPage3.TabIndex = 1
        Me.TabPage3.Text = "Printing and Labels"
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Controls.Add(Me.TextBox6)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.TextBox7)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.TextBox8)
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Controls.Add(Me.TextBox9)
        Me.GroupBox6.Location = New System.Drawing.Point(360, 8)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(336, 193)
        Me.GroupBox6.TabIndex = 9
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Labels"
        Me.Label10.Location = New System.Drawing.Point(16, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 23)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Generic Label 4"
        Me.TextBox6.Location = New System.Drawing.Point(120, 85)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(200, 20)
        Me.TextBox6.TabIndex = 6
        Me.TextBox6.Text = "TextBox6"
        Me.Label9.Location = New System.Drawing.Point(16, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 23)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Generic Label 3"
        Me.TextBox7.Location = New System.Drawing.Point(120, 61)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(200, 20)
        Me.TextBox7.TabIndex = 4
        Me.TextBox7.Text = "TextBox7"
        Me.Label8.Location = New System.Drawing.Point(16, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 23)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Generic Label 2"
        Me.TextBox8.Location = New System.Drawing.Point(120, 37)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(200, 20)
        Me.TextBox8.TabIndex = 2
        Me.TextBox8.Text = "TextBox8"
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Generic Label 1"
        Me.TextBox9.Location = New System.Drawing.Point(120, 13)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(200, 20)
        Me.TextBox9.TabIndex = 0
        Me.TextBox9.Text = "TextBox9"
        Me.GroupBox11.Controls.Add(Me.CheckBox6)
        Me.GroupBox11.Controls.Add(Me.Label6)
        Me.GroupBox11.Controls.Add(Me.CheckBox7)
        Me.GroupBox11.Controls.Add(Me.ComboBox3)
        Me.GroupBox11.Controls.Add(Me.CheckBox8)
        Me.GroupBox11.Controls.Add(Me.CheckBox9)
        Me.GroupBox11.Controls.Add(Me.CheckBox10)
        Me.GroupBox11.Controls.Add(Me.CheckBox11)
        Me.GroupBox11.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(336, 193)
        Me.GroupBox11.TabIndex = 8
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Printing"
        Me.CheckBox6.Location = New System.Drawing.Point(16, 88)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(216, 24)
        Me.CheckBox6.TabIndex = 2
        Me.CheckBox6.Text = "Reset sheet counter for each material"
        Me.Label6.Location = New System.Drawing.Point(16, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 23)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Select Printer"
        Me.CheckBox7.Location = New System.Drawing.Point(16, 40)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(216, 24)
        Me.CheckBox7.TabIndex = 0
        Me.CheckBox7.Text = "Print Nests"
        Me.ComboBox3.Location = New System.Drawing.Point(90, 13)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(240, 21)
        Me.ComboBox3.TabIndex = 7
        Me.ComboBox3.Text = "ComboBox3"
        Me.CheckBox8.Location = New System.Drawing.Point(16, 64)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(216, 24)
        Me.CheckBox8.TabIndex = 1
        Me.CheckBox8.Text = "Print Non-Nested Parts"
        Me.CheckBox9.Location = New System.Drawing.Point(16, 112)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(216, 24)
        Me.CheckBox9.TabIndex = 3
        Me.CheckBox9.Text = "Print Job Reports"
        Me.CheckBox10.Location = New System.Drawing.Point(16, 160)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(216, 24)
        Me.CheckBox10.TabIndex = 5
        Me.CheckBox10.Text = "Print One Barcode Label per Sheet"
        Me.CheckBox11.Location = New System.Drawing.Point(16, 136)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(216, 24)
        Me.CheckBox11.TabIndex = 4
        Me.CheckBox11.Text = "Print Sheet Quantity on Label"
        Me.TabPage4.Controls.Add(Me.TextBox10)
        Me.TabPage4.Controls.Add(Me.TextBox11)
        Me.TabPage4.Controls.Add(Me.GroupBox10)
        Me.TabPage4.Controls.Add(Me.GroupBox9)
        Me.TabPage4.Controls.Add(Me.GroupBox8)
        Me.TabPage4.Controls.Add(Me.GroupBox7)
        Me.TabPage4.Controls.Add(Me.GroupBox13)
        Me.TabPage4.Controls.Add(Me.ComboBox4)
        Me.TabPage4.Controls.Add(Me.Label11)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(792, 446)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Output Files"
        Me.TextBox10.Location = New System.Drawing.Point(3, 423)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(525, 20)
        Me.TextBox10.TabIndex = 8
        Me.TextBox10.Text = "TextBox10"
        Me.TextBox11.Location = New System.Drawing.Point(117, 5)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(59, 20)
        Me.TextBox11.TabIndex = 7
        Me.TextBox11.Text = "TextBox11"
        Me.GroupBox10.Controls.Add(Me.RadioButton55)
        Me.GroupBox10.Controls.Add(Me.RadioButton56)
        Me.GroupBox10.Controls.Add(Me.RadioButton57)
        Me.GroupBox10.Controls.Add(Me.RadioButton58)
        Me.GroupBox10.Controls.Add(Me.RadioButton59)
        Me.GroupBox10.Controls.Add(Me.RadioButton60)
        Me.GroupBox10.Location = New System.Drawing.Point(632, 42)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(150, 168)
        Me.GroupBox10.TabIndex = 6
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Section 5"
        Me.RadioButton55.Location = New System.Drawing.Point(8, 136)
        Me.RadioButton55.Name = "RadioButton55"
        Me.RadioButton55.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton55.TabIndex = 5
        Me.RadioButton55.Text = "None"
        Me.RadioButton56.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton56.Name = "RadioButton56"
        Me.RadioButton56.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton56.TabIndex = 1
        Me.RadioButton56.Text = "Material Name"
        Me.RadioButton57.Location = New System.Drawing.Point(8, 112)
        Me.RadioButton57.Name = "RadioButton57"
        Me.RadioButton57.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton57.TabIndex = 4
        Me.RadioButton57.Text = "Label Field 2"
        Me.RadioButton58.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton58.Name = "RadioButton58"
        Me.RadioButton58.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton58.TabIndex = 0
        Me.RadioButton58.Text = "Job Name"
        Me.RadioButton59.Location = New System.Drawing.Point(8, 88)
        Me.RadioButton59.Name = "RadioButton59"
        Me.RadioButton59.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton59.TabIndex = 3
        Me.RadioButton59.Text = "Label Field 1"
        Me.RadioButton60.Location = New System.Drawing.Point(8, 64)
        Me.RadioButton60.Name = "RadioButton60"
        Me.RadioButton60.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton60.TabIndex = 2
        Me.RadioButton60.Text = "First Material Attribute"
        Me.GroupBox9.Controls.Add(Me.RadioButton61)
        Me.GroupBox9.Controls.Add(Me.RadioButton62)
        Me.GroupBox9.Controls.Add(Me.RadioButton63)
        Me.GroupBox9.Controls.Add(Me.RadioButton64)
        Me.GroupBox9.Controls.Add(Me.RadioButton65)
        Me.GroupBox9.Controls.Add(Me.RadioButton66)
        Me.GroupBox9.Location = New System.Drawing.Point(476, 42)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(150, 168)
        Me.GroupBox9.TabIndex = 5
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Section 4"
        Me.RadioButton61.Location = New System.Drawing.Point(8, 136)
        Me.RadioButton61.Name = "RadioButton61"
        Me.RadioButton61.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton61.TabIndex = 5
        Me.RadioButton61.Text = "None"
        Me.RadioButton62.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton62.Name = "RadioButton62"
        Me.RadioButton62.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton62.TabIndex = 1
        Me.RadioButton62.Text = "Material Name"
        Me.RadioButton63.Location = New System.Drawing.Point(8, 112)
        Me.RadioButton63.Name = "RadioButton63"
        Me.RadioButton63.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton63.TabIndex = 4
        Me.RadioButton63.Text = "Label Field 2"
        Me.RadioButton64.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton64.Name = "RadioButton64"
        Me.RadioButton64.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton64.TabIndex = 0
        Me.RadioButton64.Text = "Job Name"
        Me.RadioButton65.Location = New System.Drawing.Point(8, 88)
        Me.RadioButton65.Name = "RadioButton65"
        Me.RadioButton65.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton65.TabIndex = 3
        Me.RadioButton65.Text = "Label Field 1"
        Me.RadioButton66.Location = New System.Drawing.Point(8, 64)
        Me.RadioButton66.Name = "RadioButton66"
        Me.RadioButton66.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton66.TabIndex = 2
        Me.RadioButton66.Text = "First Material Attribute"
        Me.GroupBox8.Controls.Add(Me.RadioButton67)
        Me.GroupBox8.Controls.Add(Me.RadioButton68)
        Me.GroupBox8.Controls.Add(Me.RadioButton69)
        Me.GroupBox8.Controls.Add(Me.RadioButton70)
        Me.GroupBox8.Controls.Add(Me.RadioButton71)
        Me.GroupBox8.Controls.Add(Me.RadioButton72)
        Me.GroupBox8.Location = New System.Drawing.Point(320, 42)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(150, 168)
        Me.GroupBox8.TabIndex = 4
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Section 3"
        Me.RadioButton67.Location = New System.Drawing.Point(8, 136)
        Me.RadioButton67.Name = "RadioButton67"
        Me.RadioButton67.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton67.TabIndex = 5
        Me.RadioButton67.Text = "None"
        Me.RadioButton68.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton68.Name = "RadioButton68"
        Me.RadioButton68.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton68.TabIndex = 1
        Me.RadioButton68.Text = "Material Name"
        Me.RadioButton69.Location = New System.Drawing.Point(8, 112)
        Me.RadioButton69.Name = "RadioButton69"
        Me.RadioButton69.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton69.TabIndex = 4
        Me.RadioButton69.Text = "Label Field 2"
        Me.RadioButton70.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton70.Name = "RadioButton70"
        Me.RadioButton70.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton70.TabIndex = 0
        Me.RadioButton70.Text = "Job Name"
        Me.RadioButton71.Location = New System.Drawing.Point(8, 88)
        Me.RadioButton71.Name = "RadioButton71"
        Me.RadioButton71.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton71.TabIndex = 3
        Me.RadioButton71.Text = "Label Field 1"
        Me.RadioButton72.Location = New System.Drawing.Point(8, 64)
        Me.RadioButton72.Name = "RadioButton72"
        Me.RadioButton72.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton72.TabIndex = 2
        Me.RadioButton72.Text = "First Material Attribute"
        Me.GroupBox7.Controls.Add(Me.RadioButton73)
        Me.GroupBox7.Controls.Add(Me.RadioButton74)
        Me.GroupBox7.Controls.Add(Me.RadioButton75)
        Me.GroupBox7.Controls.Add(Me.RadioButton76)
        Me.GroupBox7.Controls.Add(Me.RadioButton77)
        Me.GroupBox7.Controls.Add(Me.RadioButton78)
        Me.GroupBox7.Location = New System.Drawing.Point(164, 42)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(150, 168)
        Me.GroupBox7.TabIndex = 3
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Section 2"
        Me.RadioButton73.Location = New System.Drawing.Point(8, 136)
        Me.RadioButton73.Name = "RadioButton73"
        Me.RadioButton73.Size = New System.Drawing.Size(104, 24)
        Me.RadioButton73.TabIndex = 5
        Me.RadioButton73.Text = "None"
        Me.RadioButton74.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton74.Name = "RadioButton74"
        Me.RadioButton74.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton74.TabIndex = 1
        Me.RadioButton74.Text = "Material Name"
        Me.RadioButton75.Location = New System.Drawing.Point(8, 112)
        Me.RadioButton75.Name = "RadioButton75"
        Me.RadioButton75.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton75.TabIndex = 4
        Me.RadioButton75.Text = "Label Field 2"
        Me.RadioButton76.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton76.Name = "RadioButton76"
        Me.RadioButton76.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton76.TabIndex = 0
        Me.RadioButton76.Text = "Job Name"
        Me.RadioButton77.Location = New System.Drawing.Point(8, 88)
        Me.RadioButton77.Name = "RadioButton77"
        Me.RadioButton77.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton77.TabIndex = 3
        Me.RadioButton77.Text = "Label Field 1"
        Me.RadioButton78.Location = New System.Drawing.Point(8, 64)
        Me.RadioButton78.Name = "RadioButton78"
        Me.RadioButton78.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton78.TabIndex = 2
        Me.RadioButton78.Text = "First Material Attribute"
        Me.GroupBox13.Controls.Add(Me.RadioButton79)
        Me.GroupBox13.Controls.Add(Me.RadioButton80)
        Me.GroupBox13.Controls.Add(Me.RadioButton81)
        Me.GroupBox13.Controls.Add(Me.RadioButton82)
        Me.GroupBox13.Controls.Add(Me.RadioButton83)
        Me.GroupBox13.Location = New System.Drawing.Point(8, 42)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(150, 168)
        Me.GroupBox13.TabIndex = 2
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Section 1"
        Me.RadioButton79.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton79.Name = "RadioButton79"
        Me.RadioButton79.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton79.TabIndex = 1
        Me.RadioButton79.Text = "Material Name"
        Me.RadioButton80.Location = New System.Drawing.Point(8, 112)
        Me.RadioButton80.Name = "RadioButton80"
        Me.RadioButton80.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton80.TabIndex = 4
        Me.RadioButton80.Text = "Label Field 2"
        Me.RadioButton81.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton81.Name = "RadioButton81"
        Me.RadioButton81.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton81.TabIndex = 0
        Me.RadioButton81.Text = "Job Name"
        Me.RadioButton82.Location = New System.Drawing.Point(8, 88)
        Me.RadioButton82.Name = "RadioButton82"
        Me.RadioButton82.Size = New System.Drawing.Size(128, 24)
        Me.RadioButton82.TabIndex = 3
        Me.RadioButton82.Text = "Label Field 1"
        Me.RadioButton83.Location = New System.Drawing.Point(8, 64)
        Me.RadioButton83.Name = "RadioButton83"
        Me.RadioButton83.Size = New System.Drawing.Size(136, 24)
        Me.RadioButton83.TabIndex = 2
        Me.RadioButton83.Text = "First Material Attribute"
        Me.ComboBox4.Location = New System.Drawing.Point(184, 5)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox4.TabIndex = 1
        Me.ComboBox4.Text = "ComboBox4"
        Me.ComboBox4.Visible = False
        Me.Label11.Location = New System.Drawing.Point(8, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(112, 23)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Output File Extension"
        Me.TabPage5.Controls.Add(Me.GroupBox14)
        Me.TabPage5.Controls.Add(Me.GroupBox15)
        Me.TabPage5.Controls.Add(Me.GroupBox16)
        Me.TabPage5.Controls.Add(Me.GroupBox17)
        Me.TabPage5.Controls.Add(Me.GroupBox18)
        Me.TabPage5.Controls.Add(Me.CheckBox15)
        Me.TabPage5.Controls.Add(Me.chkSaveGeometry)
        Me.TabPage5.Controls.Add(Me.CheckBox16)
        Me.TabPage5.Controls.Add(Me.CheckBox17)
        Me.TabPage5.Controls.Add(Me.CheckBox18)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(792, 446)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "Nesting"
        Me.GroupBox14.Controls.Add(Me.RadioButton84)
        Me.GroupBox14.Controls.Add(Me.RadioButton85)
        Me.GroupBox14.Controls.Add(Me.RadioButton86)
        Me.GroupBox14.Controls.Add(Me.TextBox12)
        Me.GroupBox14.Controls.Add(Me.TextBox13)
        Me.GroupBox14.Controls.Add(Me.TextBox14)
        Me.GroupBox14.Controls.Add(Me.TextBox15)
        Me.GroupBox14.Controls.Add(Me.Label12)
        Me.GroupBox14.Controls.Add(Me.Label13)
        Me.GroupBox14.Controls.Add(Me.Label14)
        Me.GroupBox14.Controls.Add(Me.Label15)
        Me.GroupBox14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox14.Location = New System.Drawing.Point(496, 16)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(280, 152)
        Me.GroupBox14.TabIndex = 10
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Nesting Bridge Parameters"
        Me.RadioButton84.AutoSize = True
        Me.RadioButton84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton84.Location = New System.Drawing.Point(174, 16)
        Me.RadioButton84.Name = "RadioButton84"
        Me.RadioButton84.Size = New System.Drawing.Size(89, 17)
        Me.RadioButton84.TabIndex = 11
        Me.RadioButton84.TabStop = True
        Me.RadioButton84.Text = "Common Line"
        Me.RadioButton84.UseVisualStyleBackColor = True
        Me.RadioButton85.AutoSize = True
        Me.RadioButton85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton85.Location = New System.Drawing.Point(69, 16)
        Me.RadioButton85.Name = "RadioButton85"
        Me.RadioButton85.Size = New System.Drawing.Size(80, 17)
        Me.RadioButton85.TabIndex = 10
        Me.RadioButton85.TabStop = True
        Me.RadioButton85.Text = "Auto Bridge"
        Me.RadioButton85.UseVisualStyleBackColor = True
        Me.RadioButton86.AutoSize = True
    End Sub

End Class
