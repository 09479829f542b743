' Lets the user lay out label fields by dragging Label controls over the pnlLabelDesigner panel,
' and writes the chosen layout out as an RDLC report definition. Every drag handler shares the
' same three form fields: MouseDown sets Dragging and stores the grab point in cursorX and
' cursorY, MouseMove moves the label by the pointer's offset from that point, and MouseUp clears
' Dragging and then checks where the label landed. A label dropped outside the panel goes back to
' a fixed home spot in a column at x 457, and one dropped inside turns white. CreateReport reads
' ptF, txtLabelColumns and lblNestId's font and color, so ptF must already hold the label size and
' field positions when it is called. Each run replaces the report file at a fixed path on drive C.
Partial Public Class frmMainExpert
    Inherits System.Windows.Forms.Form

#Region "Dragable Controls"
    'labels 
    ''' <summary>
    ''' Writes the label layout as a ReportViewer report definition (RDLC), one text line at a time.
    ''' ptF must hold at least four points in inches: index 0 is the size of one label, and indexes
    ''' 1 to 3 are the positions of LabelField1 to LabelField3 inside it.
    ''' </summary>
    Private Sub CreateReport()
        ' The output path is fixed, so any report from an earlier run is removed first and the
        ' file holds only this run's layout.
        If My.Computer.FileSystem.FileExists("C:\automation_code\labels.rdlc") = True Then
            My.Computer.FileSystem.DeleteFile("C:\automation_code\labels.rdlc")
        End If
        ' The writer's default encoding is UTF-8, which matches the encoding in the XML header.
        ' Each WriteLine adds one line, so the order of the calls below is the nesting order of
        ' the XML. A new element must be written between the writes of its parent's open and close
        ' tags.
        Dim objFileWriter As New IO.StreamWriter("C:\automation_code\labels.rdlc")
        Dim tmpstr As String = "<?xml version='1.0' encoding='utf-8'?>"
        objFileWriter.WriteLine(tmpstr)
        ' The default namespace is the 2005 report definition schema, and the rd prefix marks
        ' designer-only metadata. Attribute values use single quotes, which XML accepts the same
        ' as double quotes.
        tmpstr = "     <Report xmlns='http://schemas.microsoft.com/sqlserver/reporting/2005/01/reportdefinition' xmlns:rd='http://schemas.microsoft.com/SQLServer/reporting/reportdesigner'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "         <DataSources>"
        objFileWriter.WriteLine(tmpstr)
        ' This source has an empty connect string. Only the DataSet1_Labels query names it, on the
        ' DataSourceName line near the end.
        tmpstr = "             <DataSource Name='DummyDataSource'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                 <ConnectionProperties>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                     <ConnectString />"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                     <DataProvider>SQL</DataProvider>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                 </ConnectionProperties>"
        objFileWriter.WriteLine(tmpstr)
        ' The designer ID is a fixed literal and is written the same on every run.
        tmpstr = "                 <rd:DataSourceID>3d8a3657-7190-41b9-a6ff-1cf07717eed5</rd:DataSourceID>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "         </DataSource>"
        objFileWriter.WriteLine(tmpstr)
        ' This name must match the DataSourceName in the dsLabels_labels query exactly, or that
        ' dataset cannot find its source.
        tmpstr = "         <DataSource Name='ACCESS_C__JalreMex_Automation_Database_Automation_mdb'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "             <ConnectionProperties>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                 <ConnectString>Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\JalreMex\Automation\Database\Automation.mdb</ConnectString>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "             <DataProvider>OLEDB</DataProvider>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "         </ConnectionProperties>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "         <rd:DataSourceID>b9f09c13-1455-43c5-ac7e-14aa63522e0a</rd:DataSourceID>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "         </DataSource>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "     </DataSources>"
        objFileWriter.WriteLine(tmpstr)
        ' Margins, grid settings and interactive size are fixed text. The only values that change
        ' between runs are the column count, the three field positions, the label size and
        ' LabelField1's font and color.
        tmpstr = "     <BottomMargin>1in</BottomMargin>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "     <RightMargin>1in</RightMargin>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "     <rd:DrawGrid>true</rd:DrawGrid>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "     <InteractiveWidth>8.5in</InteractiveWidth>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "     <rd:SnapToGrid>true</rd:SnapToGrid>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "     <Body>"
        objFileWriter.WriteLine(tmpstr)
        ' The text box contents are written as typed, with no check. The field must already hold a
        ' whole number of columns, such as 3, or the element holds text the schema cannot read as
        ' a count.
        tmpstr = "         <Columns>" & txtLabelColumns.Text & "</Columns>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "         <ReportItems>"
        objFileWriter.WriteLine(tmpstr)
        ' The list repeats its ReportItems once for each row of the dataset named on the
        ' DataSetName line below, so each row becomes one label. Its left edge is fixed at 0.25in
        ' inside the body.
        tmpstr = "             <List Name='list1'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                 <Left>0.25in</Left>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                 <ReportItems>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                     <Textbox Name='LabelField3'>"
        objFileWriter.WriteLine(tmpstr)
        ' InvariantCulture always formats the decimal point as a dot. A value of 1.5 becomes
        ' "1.5in" and never "1,5in" under a comma-decimal culture, which the report would not read
        ' as a size. ptF(3) places LabelField3 relative to the list's top-left corner.
        tmpstr = "                         <Left>" & ptF(3).X.ToString(System.Globalization.CultureInfo.InvariantCulture) & "in</Left>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Top>" & ptF(3).Y.ToString(System.Globalization.CultureInfo.InvariantCulture) & "in</Top>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <rd:DefaultName>LabelField3</rd:DefaultName>"
        objFileWriter.WriteLine(tmpstr)
        ' LabelField3 has ZIndex 2, LabelField2 has 1, and LabelField1 has none. That numbering
        ' settles which box is drawn on top when positions overlap.
        tmpstr = "                         <ZIndex>2</ZIndex>"
        objFileWriter.WriteLine(tmpstr)
        ' Each box is a fixed 1in wide and 0.25in tall. CanGrow lets the height stretch for text
        ' that wraps, but the width never changes.
        tmpstr = "                         <Width>1in</Width>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Style>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                             <PaddingLeft>2pt</PaddingLeft>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                             <PaddingBottom>2pt</PaddingBottom>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                             <PaddingRight>2pt</PaddingRight>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                             <PaddingTop>2pt</PaddingTop>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         </Style>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <CanGrow>true</CanGrow>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Height>0.25in</Height>"
        objFileWriter.WriteLine(tmpstr)
        ' The expression names a field of the list's dataset. It must match a Field Name declared
        ' under dsLabels_labels, where LabelField1 to LabelField10 are declared.
        tmpstr = "                         <Value>=Fields!LabelField3.Value</Value>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                     </Textbox>"
        objFileWriter.WriteLine(tmpstr)
        ' This box matches LabelField3 except for its ZIndex and its position from ptF(2). Neither
        ' of these two boxes sets a font or color, so both use the report defaults.
        tmpstr = "                     <Textbox Name='LabelField2'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Left>" & ptF(2).X.ToString(System.Globalization.CultureInfo.InvariantCulture) & "in</Left>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Top>" & ptF(2).Y.ToString(System.Globalization.CultureInfo.InvariantCulture) & "in</Top>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <rd:DefaultName>LabelField2</rd:DefaultName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <ZIndex>1</ZIndex>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Width>1in</Width>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Style>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                             <PaddingLeft>2pt</PaddingLeft>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                             <PaddingBottom>2pt</PaddingBottom>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                             <PaddingRight>2pt</PaddingRight>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                             <PaddingTop>2pt</PaddingTop>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         </Style>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <CanGrow>true</CanGrow>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Height>0.25in</Height>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Value>=Fields!LabelField2.Value</Value>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                     </Textbox>"
        objFileWriter.WriteLine(tmpstr)
        ' This is the only box that takes its style from the designer. Its font family, weight,
        ' size and color all come from lblNestId.
        tmpstr = "                     <Textbox Name='LabelField1'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Left>" & ptF(1).X.ToString(System.Globalization.CultureInfo.InvariantCulture) & "in</Left>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Top>" & ptF(1).Y.ToString(System.Globalization.CultureInfo.InvariantCulture) & "in</Top>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <rd:DefaultName>LabelField1</rd:DefaultName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Width>1in</Width>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Style>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                             <PaddingLeft>2pt</PaddingLeft>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                             <PaddingBottom>2pt</PaddingBottom>"
        objFileWriter.WriteLine(tmpstr)
        ' The family name is written as it stands, for example "Arial", and the report must be
        ' able to resolve that name.
        tmpstr = "                             <FontFamily>" & Me.lblNestId.Font.FontFamily.Name & "</FontFamily>"
        objFileWriter.WriteLine(tmpstr)
        ' Only bold is carried over, as weight 700. A label that is not bold gets no FontWeight
        ' element and so uses normal weight. Italic and underline are not written.
        If Me.lblNestId.Font.Bold = True Then
            tmpstr = "                             <FontWeight>700</FontWeight>"
            objFileWriter.WriteLine(tmpstr)
        End If
        ' Font.Size is measured in the font's own Unit, which is points for a font created with
        ' the default unit. The number gets a pt suffix in invariant format, so 9.75 becomes
        ' "9.75pt".
        tmpstr = "                             <FontSize>" & Me.lblNestId.Font.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt</FontSize>"
        objFileWriter.WriteLine(tmpstr)
        ' Enum names have no spaces, so the split leaves the whole color name in strColor(0). Any
        ' color other than ControlText is written as its #RRGGBB value.
        Dim strColor As String() = Me.lblNestId.ForeColor.ToKnownColor.ToString().Split(" "c)
        ' A custom color has no known-color name, so ToKnownColor gives 0 and the text "0", which
        ' then takes the hex path. Named colors such as Red also take the hex path. X2 pads each
        ' channel to two digits: R=0, G=128, B=255 gives "#0080FF". Alpha is dropped.
        If strColor(0) = "ControlText" Then
            tmpstr = "                             <Color>Black</Color>"
        Else
            tmpstr = "                             <Color>#" & Me.lblNestId.ForeColor.R.ToString("X2") & Me.lblNestId.ForeColor.G.ToString("X2") & Me.lblNestId.ForeColor.B.ToString("X2") & "</Color>"
        End If
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                             <PaddingRight>2pt</PaddingRight>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                             <PaddingTop>2pt</PaddingTop>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         </Style>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <CanGrow>true</CanGrow>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Height>0.25in</Height>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                         <Value>=Fields!LabelField1.Value</Value>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                     </Textbox>"
        objFileWriter.WriteLine(tmpstr)
        ' Only LabelField1 to LabelField3 are placed on the label, whatever other fields the
        ' dataset declares.
        tmpstr = "                 </ReportItems>"
        objFileWriter.WriteLine(tmpstr)
        ' This binds the list to the second DataSet written below. Its name must match that
        ' DataSet Name exactly.
        tmpstr = "                 <DataSetName>dsLabels_labels</DataSetName>"
        objFileWriter.WriteLine(tmpstr)
        ' ptF(0) gives the size of one label. With ptF(0) = (2.625, 1), each repeat of the list is
        ' 2.625in wide and 1in tall, and the field offsets are measured inside that box.
        tmpstr = "                 <Width>" & ptF(0).X.ToString(System.Globalization.CultureInfo.InvariantCulture) & "in</Width>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "                 <Height>" & ptF(0).Y.ToString(System.Globalization.CultureInfo.InvariantCulture) & "in</Height>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "             </List>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "         </ReportItems>"
        objFileWriter.WriteLine(tmpstr)
        ' The body height is fixed at 2in, no matter how big the label is.
        tmpstr = "         <Height>2in</Height>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "     </Body>"
        objFileWriter.WriteLine(tmpstr)
        ' Report-level elements continue after the body. The report ID is a fixed literal, like
        ' the data source IDs.
        tmpstr = "<rd:ReportID>d003bdc4-90a5-4a47-88a4-d156cc85a940</rd:ReportID>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<LeftMargin>1in</LeftMargin>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataSets>"
        objFileWriter.WriteLine(tmpstr)
        ' This dataset declares Field1 to Field15 against the empty DummyDataSource, with an empty
        ' command. No report item in this definition refers to it.
        tmpstr = "<DataSet Name='DataSet1_Labels'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:DataSetInfo>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:DataSetName>DataSet1</rd:DataSetName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TableName>Labels</rd:TableName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</rd:DataSetInfo>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Query>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:UseGenericDesigner>true</rd:UseGenericDesigner>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<CommandText />"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataSourceName>DummyDataSource</DataSourceName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Query>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Fields>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field1'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field1</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field2'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field2</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field3'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field3</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field4'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field4</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field5'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field5</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field6'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field6</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field7'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field7</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field8'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field8</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field9'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field9</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field10'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field10</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field11'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field11</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field12'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field12</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field13'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field13</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field14'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field14</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='Field15'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>Field15</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Fields>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</DataSet>"
        objFileWriter.WriteLine(tmpstr)
        ' The rd: entries are designer metadata naming a table adapter and its Fill and GetData
        ' methods. Under local processing, ReportViewer takes this dataset's rows from a data
        ' source the host registers under the name dsLabels_labels.
        tmpstr = "<DataSet Name='dsLabels_labels'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:DataSetInfo>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TableAdapterGetDataMethod>GetData</rd:TableAdapterGetDataMethod>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:DataSetName>dsLabels</rd:DataSetName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TableAdapterFillMethod>Fill</rd:TableAdapterFillMethod>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TableAdapterName>labelsTableAdapter1</rd:TableAdapterName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TableName>labels</rd:TableName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</rd:DataSetInfo>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Query>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:UseGenericDesigner>true</rd:UseGenericDesigner>"
        objFileWriter.WriteLine(tmpstr)
        ' The query selects 17 columns. Expressions can only use the fields declared in the Fields
        ' block below: LabelGUID, JobGUID and LabelField1 to LabelField10.
        tmpstr = "<CommandText>SELECT LabelGUID, JobGUID, LabelField1, LabelField2, LabelField3, LabelField4, LabelField5, LabelField6, LabelField7, LabelField8, LabelField9, LabelField10, LabelField11, LabelField12, LabelField13, LabelField14, LabelField15 FROM labels</CommandText>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataSourceName>ACCESS_C__JalreMex_Automation_Database_Automation_mdb</DataSourceName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Query>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Fields>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='LabelGUID'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>LabelGUID</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='JobGUID'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>JobGUID</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='LabelField1'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>LabelField1</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='LabelField2'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>LabelField2</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='LabelField3'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>LabelField3</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='LabelField4'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>LabelField4</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='LabelField5'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>LabelField5</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='LabelField6'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>LabelField6</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='LabelField7'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>LabelField7</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='LabelField8'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>LabelField8</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='LabelField9'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>LabelField9</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Field Name='LabelField10'>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<rd:TypeName>System.String</rd:TypeName>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<DataField>LabelField10</DataField>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Field>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Fields>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</DataSet>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</DataSets>"
        objFileWriter.WriteLine(tmpstr)

        ' The report width uses the same ptF(0).X as the list width. For ptF(0).X = 2.625 it is
        ' written as "2.625in".
        tmpstr = "<Width>" & ptF(0).X.ToString(System.Globalization.CultureInfo.InvariantCulture) & "in</Width>"
        objFileWriter.WriteLine(tmpstr)
        ' Interactive height, language and top margin are fixed text, as the other margins are.
        tmpstr = "  <InteractiveHeight>11in</InteractiveHeight>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<Language>en-US</Language>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "<TopMargin>1in</TopMargin>"
        objFileWriter.WriteLine(tmpstr)
        tmpstr = "</Report>"
        objFileWriter.WriteLine(tmpstr)
        ' Close flushes the buffered lines and releases the file. The definition is complete on
        ' disk only after this call.
        objFileWriter.Close()
    End Sub

    ''' <summary>
    ''' Only this label ignores the right button, on both press and release. A right click here
    ''' never starts a drag or moves the label.
    ''' </summary>
    Private Sub lblNestId_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblNestId.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub
        ' Dragging, cursorX and cursorY are shared by every label handler in this region. Because
        ' WinForms captures the mouse for the control that was pressed, one flag is enough while a
        ' single drag is running.
        Dragging = True 'Indicate dragging has started
        ' e.X and e.Y are in the label's own client coordinates. They record the grab point,
        ' measured from the label's top-left corner.
        cursorX = e.X
        cursorY = e.Y
    End Sub

    ''' <summary>
    ''' The label moves under the pointer, so e.X stays relative to it. If the grab point was (10,
    ''' 5) and the next move reports (14, 5), Left grows by 4 and the grab point stays under the
    ''' pointer.
    ''' </summary>
    Private Sub lblNestId_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblNestId.MouseMove
        If Dragging = True Then 'User is dragging
            Dim ctrl As Control = CType(sender, Control)
            ctrl.Left += e.X - cursorX 'Move the control accordingly
            ctrl.Top += e.Y - cursorY
            ' This raises the label above the panel and the other labels on every move, so it
            ' stays visible while crossing them.
            ctrl.BringToFront()
        End If
    End Sub

    Private Sub lblNestId_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblNestId.MouseUp
        ' A right-button release does not end a left-button drag and does not run the bounds
        ' check.
        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub
        Dragging = False 'Dragging stopped
        ' The test compares only the label's top-left corner with the panel's Left, Top, Width and
        ' Height, so both must be in the same parent's coordinates. With a panel at Left 300 and
        ' Width 200, any Left from 300 to 500 is accepted, so a label can still stick out past the
        ' right or bottom edge.
        With lblNestId
            'is the label still within the confines of the panel
            If lblNestId.Left < pnlLabelDesigner.Left Or lblNestId.Left > pnlLabelDesigner.Left + pnlLabelDesigner.Width Or lblNestId.Top < pnlLabelDesigner.Top Or lblNestId.Top > pnlLabelDesigner.Top + pnlLabelDesigner.Height Then
                'move back to restore
                lblNestId.Left = 457
                ' A label that fails the test goes back to its home spot at (457, 97). The other
                ' labels share x 457 with Tops 116, 135, 173, 192, 230, 287 and 325, forming a
                ' column.
                lblNestId.Top = 97
                ' A label that is back home gets the form's background color, and one left inside
                ' the panel turns white. The color alone shows whether a label is on the design
                ' surface.
                lblNestId.BackColor = Me.BackColor
            Else
                lblNestId.BackColor = Color.White
            End If
        End With
    End Sub

    ''' <summary>
    ''' Unlike lblNestId, this handler does not check which button was pressed. Any button,
    ''' including right, starts a drag.
    ''' </summary>
    Private Sub lblQty_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblQty.MouseDown
        Dragging = True 'Indicate dragging has started
        cursorX = e.X
        cursorY = e.Y
    End Sub

    ''' <summary>
    ''' The movement is the same as lblNestId_MouseMove: the label shifts by the pointer's offset
    ''' from the grab point stored on MouseDown.
    ''' </summary>
    Private Sub lblQty_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblQty.MouseMove
        If Dragging = True Then 'User is dragging
            Dim ctrl As Control = CType(sender, Control)
            ctrl.Left += e.X - cursorX 'Move the control accordingly
            ctrl.Top += e.Y - cursorY
            ctrl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The same corner-only bounds test applies here. A label sent home also gets a single border.
    ''' Dropping it inside later only changes the background to white and leaves that border as it
    ''' is.
    ''' </summary>
    Private Sub lblQty_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblQty.MouseUp
        Dragging = False 'Dragging stopped
        'is the label still within the confines of the panel
        If lblQty.Left < pnlLabelDesigner.Left Or lblQty.Left > pnlLabelDesigner.Left + pnlLabelDesigner.Width Or lblQty.Top < pnlLabelDesigner.Top Or lblQty.Top > pnlLabelDesigner.Top + pnlLabelDesigner.Height Then
            'move back to restore
            lblQty.Left = 457
            ' The home spot is (457, 116), just below lblNestId's home at Top 97.
            lblQty.Top = 116
            lblQty.BackColor = Me.BackColor
            lblQty.BorderStyle = BorderStyle.FixedSingle
        Else
            lblQty.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Any button starts this drag, as it does for lblQty. The grab point overwrites whatever the
    ''' previous drag stored.
    ''' </summary>
    Private Sub lblPart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblPart.MouseDown
        Dragging = True 'Indicate dragging has started
        cursorX = e.X
        cursorY = e.Y
    End Sub

    ''' <summary>
    ''' The grab point from lblPart_MouseDown keeps the same spot of the label under the pointer
    ''' during the move.
    ''' </summary>
    Private Sub lblPart_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblPart.MouseMove
        If Dragging = True Then 'User is dragging
            Dim ctrl As Control = CType(sender, Control)
            ctrl.Left += e.X - cursorX 'Move the control accordingly
            ctrl.Top += e.Y - cursorY
            ctrl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' This follows lblQty_MouseUp: the label goes home to (457, 135) with a border and the form's
    ''' color if its corner is outside the panel, and turns white otherwise.
    ''' </summary>
    Private Sub lblPart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblPart.MouseUp
        Dragging = False 'Dragging stopped
        'is the label still within the confines of the panel
        If lblPart.Left < pnlLabelDesigner.Left Or lblPart.Left > pnlLabelDesigner.Left + pnlLabelDesigner.Width Or lblPart.Top < pnlLabelDesigner.Top Or lblPart.Top > pnlLabelDesigner.Top + pnlLabelDesigner.Height Then
            'move back to restore
            lblPart.Left = 457
            lblPart.Top = 135
            lblPart.BackColor = Me.BackColor
            lblPart.BorderStyle = BorderStyle.FixedSingle
        Else
            lblPart.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Pressing any button on lblDesc starts a drag and stores the grab point in the shared fields.
    ''' </summary>
    Private Sub lblDesc_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDesc.MouseDown
        Dragging = True 'Indicate dragging has started
        cursorX = e.X
        cursorY = e.Y
    End Sub

    ''' <summary>
    ''' The label moves by the pointer's offset from its grab point and is raised above its
    ''' neighbours.
    ''' </summary>
    Private Sub lblDesc_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDesc.MouseMove
        If Dragging = True Then 'User is dragging
            Dim ctrl As Control = CType(sender, Control)
            ctrl.Left += e.X - cursorX 'Move the control accordingly
            ctrl.Top += e.Y - cursorY
            ctrl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' A drop with the corner outside the panel sends lblDesc home to (457, 173) with a border. A
    ''' drop inside only makes it white.
    ''' </summary>
    Private Sub lblDesc_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDesc.MouseUp
        Dragging = False 'Dragging stopped
        'is the label still within the confines of the panel
        If lblDesc.Left < pnlLabelDesigner.Left Or lblDesc.Left > pnlLabelDesigner.Left + pnlLabelDesigner.Width Or lblDesc.Top < pnlLabelDesigner.Top Or lblDesc.Top > pnlLabelDesigner.Top + pnlLabelDesigner.Height Then
            'move back to restore
            lblDesc.Left = 457
            lblDesc.Top = 173
            lblDesc.BackColor = Me.BackColor
            lblDesc.BorderStyle = BorderStyle.FixedSingle
        Else
            lblDesc.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' This handler and the next two have no Handles clause, so they run only for controls that
    ''' attach them with AddHandler at run time. The logic is the same as the other labels'.
    ''' </summary>
    Private Sub lblMaterial_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dragging = True 'Indicate dragging has started
        cursorX = e.X
        cursorY = e.Y
    End Sub

    ''' <summary>
    ''' Because the handler uses sender rather than a fixed field, it moves whichever control it is
    ''' attached to.
    ''' </summary>
    Private Sub lblMaterial_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Dragging = True Then 'User is dragging
            Dim ctrl As Control = CType(sender, Control)
            ctrl.Left += e.X - cursorX 'Move the control accordingly
            ctrl.Top += e.Y - cursorY
            ctrl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The bounds test and the reset always read lblMaterial itself, not sender, so they act on
    ''' that field whichever control raised the event. The home spot is (457, 192).
    ''' </summary>
    Private Sub lblMaterial_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dragging = False 'Dragging stopped
        'is the label still within the confines of the panel
        If lblMaterial.Left < pnlLabelDesigner.Left Or lblMaterial.Left > pnlLabelDesigner.Left + pnlLabelDesigner.Width Or lblMaterial.Top < pnlLabelDesigner.Top Or lblMaterial.Top > pnlLabelDesigner.Top + pnlLabelDesigner.Height Then
            'move back to restore
            lblMaterial.Left = 457
            lblMaterial.Top = 192
            lblMaterial.BackColor = Me.BackColor
            lblMaterial.BorderStyle = BorderStyle.FixedSingle
        Else
            lblMaterial.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Pressing any button on lblSheet starts a drag, since no button is filtered here.
    ''' </summary>
    Private Sub lblSheet_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblSheet.MouseDown
        Dragging = True 'Indicate dragging has started
        cursorX = e.X
        cursorY = e.Y
    End Sub

    ''' <summary>
    ''' The label moves by the offset from its stored grab point, so the grab point remains under
    ''' the pointer.
    ''' </summary>
    Private Sub lblSheet_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblSheet.MouseMove
        If Dragging = True Then 'User is dragging
            Dim ctrl As Control = CType(sender, Control)
            ctrl.Left += e.X - cursorX 'Move the control accordingly
            ctrl.Top += e.Y - cursorY
            ctrl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' With its corner outside the panel, lblSheet goes home to (457, 230) with a border and the
    ''' form's color. Inside, it turns white.
    ''' </summary>
    Private Sub lblSheet_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblSheet.MouseUp
        Dragging = False 'Dragging stopped
        'is the label still within the confines of the panel
        If lblSheet.Left < pnlLabelDesigner.Left Or lblSheet.Left > pnlLabelDesigner.Left + pnlLabelDesigner.Width Or lblSheet.Top < pnlLabelDesigner.Top Or lblSheet.Top > pnlLabelDesigner.Top + pnlLabelDesigner.Height Then
            'move back to restore
            lblSheet.Left = 457
            lblSheet.Top = 230
            lblSheet.BackColor = Me.BackColor
            lblSheet.BorderStyle = BorderStyle.FixedSingle
        Else
            lblSheet.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Pressing any button on lblSheetsToRun starts a drag and stores the grab point in cursorX and
    ''' cursorY.
    ''' </summary>
    Private Sub lblSheetsToRun_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblSheetsToRun.MouseDown
        Dragging = True 'Indicate dragging has started
        cursorX = e.X
        cursorY = e.Y
    End Sub

    ''' <summary>
    ''' The movement uses the same grab-point offset as the other labels and raises the control on
    ''' every move.
    ''' </summary>
    Private Sub lblSheetsToRun_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblSheetsToRun.MouseMove
        If Dragging = True Then 'User is dragging
            Dim ctrl As Control = CType(sender, Control)
            ctrl.Left += e.X - cursorX 'Move the control accordingly
            ctrl.Top += e.Y - cursorY
            ctrl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' The home spot here is (457, 287). As with the others, a label that passes the corner-only
    ''' test keeps any border it was given when it was last sent home.
    ''' </summary>
    Private Sub lblSheetsToRun_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblSheetsToRun.MouseUp
        Dragging = False 'Dragging stopped
        'is the label still within the confines of the panel
        If lblSheetsToRun.Left < pnlLabelDesigner.Left Or lblSheetsToRun.Left > pnlLabelDesigner.Left + pnlLabelDesigner.Width Or lblSheetsToRun.Top < pnlLabelDesigner.Top Or lblSheetsToRun.Top > pnlLabelDesigner.Top + pnlLabelDesigner.Height Then
            'move back to restore
            lblSheetsToRun.Left = 457
            lblSheetsToRun.Top = 287
            lblSheetsToRun.BackColor = Me.BackColor
            lblSheetsToRun.BorderStyle = BorderStyle.FixedSingle
        Else
            lblSheetsToRun.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Pressing any button on lblWMFFile starts a drag, sharing the single Dragging flag with every
    ''' other label.
    ''' </summary>
    Private Sub lblWMFFile_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblWMFFile.MouseDown
        Dragging = True 'Indicate dragging has started
        cursorX = e.X
        cursorY = e.Y
    End Sub

    ''' <summary>
    ''' The label shifts by the pointer's distance from the stored grab point, so the drag follows
    ''' the pointer exactly.
    ''' </summary>
    Private Sub lblWMFFile_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblWMFFile.MouseMove
        If Dragging = True Then 'User is dragging
            Dim ctrl As Control = CType(sender, Control)
            ctrl.Left += e.X - cursorX 'Move the control accordingly
            ctrl.Top += e.Y - cursorY
            ctrl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' A corner outside the panel sends lblWMFFile home to (457, 325), the lowest spot in the home
    ''' column, with a border and the form's color.
    ''' </summary>
    Private Sub lblWMFFile_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblWMFFile.MouseUp
        Dragging = False 'Dragging stopped
        'is the label still within the confines of the panel
        If lblWMFFile.Left < pnlLabelDesigner.Left Or lblWMFFile.Left > pnlLabelDesigner.Left + pnlLabelDesigner.Width Or lblWMFFile.Top < pnlLabelDesigner.Top Or lblWMFFile.Top > pnlLabelDesigner.Top + pnlLabelDesigner.Height Then
            'move back to restore
            lblWMFFile.Left = 457
            lblWMFFile.Top = 325
            lblWMFFile.BackColor = Me.BackColor
            lblWMFFile.BorderStyle = BorderStyle.FixedSingle
        Else
            lblWMFFile.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Pressing any button on lblStockSize starts a drag, as the press handlers do for the other
    ''' labels without a button filter.
    ''' </summary>
    Private Sub lblStockSize_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblStockSize.MouseDown
        Dragging = True 'Indicate dragging has started
        cursorX = e.X
        cursorY = e.Y
    End Sub

    ''' <summary>
    ''' The move logic is the same as the other labels': the offset from the grab point is added to
    ''' Left and Top, and the label is raised to the front.
    ''' </summary>
    Private Sub lblStockSize_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblStockSize.MouseMove
        If Dragging = True Then 'User is dragging
            Dim ctrl As Control = CType(sender, Control)
            ctrl.Left += e.X - cursorX 'Move the control accordingly
            ctrl.Top += e.Y - cursorY
            ctrl.BringToFront()
        End If
    End Sub
#End Region

End Class
