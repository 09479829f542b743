' Renders a label for one part of a job onto a Graphics surface supplied by the caller, working
' from a label template made of text, rectangle and image items. The constructor stores the job
' and part records. GeneratePartImage then walks the template's items in order and gets each text
' item's content from GetMappedValue, which turns a field name into the matching part or job
' value. For items named WMF, it looks up a picture by part name in a fixed folder, with a
' fallback chain that ends in a placeholder picture. Positions and sizes are scaled by factors
' inherited from ImageMakerBase, which are set from the template's width and height before any
' drawing.
Imports GlobalExceptionHandler
Imports rcNewDataLayer
Imports System.Drawing.Imaging

Public Class RCIMPartLabel
    Inherits ImageMakerBase


    ''' <summary>
    ''' GetMappedValue reads from both records, and the WMF image lookup uses the part's names.
    ''' </summary>
    Private currentJob As JobRecord
    Private currentPart As PartRecord

    Public Sub New(ByRef jobRec As JobRecord, ByRef partRec As PartRecord)
        currentJob = jobRec
        currentPart = partRec
    End Sub

    ''' <summary>
    ''' Turns the text stored in a template item into the string to print. A known field name
    ''' becomes that part's value, or the job name or today's date. Any other text is returned
    ''' unchanged, so plain captions on a label draw as written.
    ''' </summary>
    Public Function GetMappedValue(controlName As String) As String
        GetMappedValue = ""
        ' Field names match regardless of case: "PartName", "partname" and "PARTNAME" all reach
        ' the same branch.
        Select Case controlName.ToUpper
            'These come from the parts list vars mapping into label variables
            Case "PARTNAME"
                ' Drops the folder and extension, so a part named "C:\parts\Side.dxf" prints as
                ' "Side".
                GetMappedValue = System.IO.Path.GetFileNameWithoutExtension(currentPart.PartName)
            Case "PARTMATERIAL"
                GetMappedValue = currentPart.PartMaterial
            Case "XDIM"
                GetMappedValue = currentPart.XDim
            Case "YDIM"
                GetMappedValue = currentPart.YDim
            Case "ZDIM"
                GetMappedValue = currentPart.ZDim
            Case "QTY"
                GetMappedValue = currentPart.Qty
            Case "DESCRIPTION"
                GetMappedValue = currentPart.Description
            Case "IGNOREPANEL"
                GetMappedValue = currentPart.IgnorePanel
            Case "BACKSIDE"
                GetMappedValue = currentPart.Backside
            Case "CABVISORCBWARE"
                GetMappedValue = currentPart.CabVisOrCbware
            Case "MANUALORGIN"
                GetMappedValue = currentPart.ManualOrgin
            Case "EXPANSION3"
                GetMappedValue = currentPart.Expansion3
            Case "EXPANSION4"
                GetMappedValue = currentPart.Expansion4
            Case "EXPANSION5"
                GetMappedValue = currentPart.Expansion5
            Case "EXPANSION6"
                GetMappedValue = currentPart.Expansion6
            Case "EXPANSION7"
                GetMappedValue = currentPart.Expansion7
            Case "EXPANSION8"
                GetMappedValue = currentPart.Expansion8
            Case "EXPANSION9"
                GetMappedValue = currentPart.Expansion9
            Case "EXPANSION10"
                GetMappedValue = currentPart.Expansion10
            Case "NUMBEROFVARS"
                GetMappedValue = currentPart.NumberOfVars
            Case "PARTTYPE"
                GetMappedValue = currentPart.PartType
            Case "ISASSEMBLY"
                GetMappedValue = currentPart.IsAssembly
            Case "ASSEMBLYGUID"
                GetMappedValue = currentPart.AssemblyGUID
            Case "DOITFILEPRIMARY"
                GetMappedValue = currentPart.DOITFilePrimary
            Case "DOITFILESECONDARY"
                GetMappedValue = currentPart.DOITFileSEcondary
            Case "KNOWDRAWPRIM"
                GetMappedValue = currentPart.KnowDrawPrim
            Case "KNOWDRAWSEC"
                GetMappedValue = currentPart.KnowDrawSec
            Case "POSTPRIM"
                GetMappedValue = currentPart.PostPrim
            Case "POSTSEC"
                GetMappedValue = currentPart.PostSec
            Case "ROTATEPART"
                GetMappedValue = currentPart.RotatePart
            Case "ROTATEANGLE"
                GetMappedValue = currentPart.RotateAngle
            Case "PASSEDPARTNAME"
                GetMappedValue = currentPart.PassedPartName
            Case "PARTNUM"
                GetMappedValue = currentPart.PartNum
            Case "ORGINX"
                GetMappedValue = currentPart.OrginX
            Case "ORGINY"
                GetMappedValue = currentPart.OrginY
            Case "ORGINZ"
                GetMappedValue = currentPart.OrginZ
            Case "USESECDOIT"
                GetMappedValue = currentPart.UseSecDOIT
            Case "USESECKNOW"
                GetMappedValue = currentPart.UseSecKnow
            Case "USESECPOST"
                GetMappedValue = currentPart.UseSecPost
            Case "INHERITJOBKNW"
                GetMappedValue = currentPart.InheritJobKnw
            Case "STARTPOINTLONG"
                GetMappedValue = currentPart.StartPointLong
            Case "INHERITLABELDATA"
                GetMappedValue = currentPart.InheritLabelData
            Case "CNCFILENAMECOMPONENT"
                GetMappedValue = currentPart.CNCFileNameComponent
            Case "INHERITPRIMDOIT"
                GetMappedValue = currentPart.InheritPrimDOIT
            Case "INHERITPRIMKNOW"
                GetMappedValue = currentPart.InheritPrimKnow
            Case "INHERITPRIMPOST"
                GetMappedValue = currentPart.InheritPrimPost
            Case "INHERITSECDOIT"
                GetMappedValue = currentPart.InheritSecDOIT
            Case "INHERITSECKNOW"
                GetMappedValue = currentPart.InheritSecKnow
            Case "TIMES"
                GetMappedValue = currentPart.times
            Case "SHAPEDONE"
                GetMappedValue = currentPart.ShapeDone
            Case "INHERITSECPOST"
                GetMappedValue = currentPart.InheritSecPost
            Case "MATERIALID"
                GetMappedValue = currentPart.MaterialID
            Case "NESTPARTROTATION"
                GetMappedValue = currentPart.NestPartRotation
            Case "FILLERQTY"
                GetMappedValue = currentPart.FillerQty
            Case "OPENCARTCONTROLKEY"
                GetMappedValue = currentPart.OpenCartControlKey
            Case "MIRROR"
                GetMappedValue = currentPart.Mirror
            Case "MIRRORTYPE"
                GetMappedValue = currentPart.MirrorType
            Case "CLUSTERNAME"
                GetMappedValue = currentPart.ClusterName
            Case "CLUSTERLOCATIONPOINT"
                GetMappedValue = currentPart.ClusterLocationPoint
            Case "CLUSTERNORMALVECTOR"
                GetMappedValue = currentPart.ClusterNormalVector
            Case "CLUSTERROTATION"
                GetMappedValue = currentPart.ClusterRotation
            Case "CLUSTEREXPANSION1"
                GetMappedValue = currentPart.ClusterExpansion1
            Case "CLUSTEREXPANSION2"
                GetMappedValue = currentPart.ClusterExpansion2
            Case "LABELINFO1"
                GetMappedValue = currentPart.LabelInfo1
            Case "LABELINFO2"
                GetMappedValue = currentPart.LabelInfo2
            Case "LABELINFO3"
                GetMappedValue = currentPart.LabelInfo3
            Case "LABELINFO4"
                GetMappedValue = currentPart.LabelInfo4
            Case "LABELINFO5"
                GetMappedValue = currentPart.LabelInfo5
            Case "LABELINFO6"
                GetMappedValue = currentPart.LabelInfo6
            Case "LABELINFO7"
                GetMappedValue = currentPart.LabelInfo7
            Case "LABELINFO8"
                GetMappedValue = currentPart.LabelInfo8
            Case "DATE"
                ' Uses the current culture's short date format, so the printed layout depends on
                ' the machine's regional settings.
                GetMappedValue = DateTime.Today.ToShortDateString
            Case "JOBNAME"
                GetMappedValue = currentJob.JobName
            ' Fallback for literal text: a text item reading "Handle with care" is not a field
            ' name and comes back exactly as given.
            Case Else
                GetMappedValue = controlName
        End Select
    End Function

    ''' <summary>
    ''' Draws every template item onto the given surface, then disposes that surface itself, so the
    ''' caller must not draw on it again after this returns. When border is True, a frame is added
    ''' after all items.
    ''' </summary>
    Public Sub GeneratePartImage(ByRef graphics As Graphics, labelTemplate As LabelTemplate, border As Boolean)
        labelGraphicsObj = graphics
        ' Both paddings are zero, so the Y offsets and border subtractions below have no effect
        ' unless these values change.
        Dim XPAD As Integer = 0
        Dim YPAD As Integer = 0
        ' Runs before the loop, which reads the inherited output size and conversion factors for
        ' every item.
        SetInternalResolutionParameters(labelTemplate.LabelWidth, labelTemplate.LabelHeight)
        Try
            ' Types are compared exactly, so an item whose runtime type derives from one of these
            ' classes matches no branch and is skipped.
            For Each graphicItem As LabelGraphic In labelTemplate.LabelGraphics
                'For each shape in the label template
                If graphicItem.GetType Is GetType(TextGraphic) Then
                    Dim textItem As TextGraphic = graphicItem
                    ' The template text is treated as a field name first. If it is not one, it is
                    ' printed literally.
                    Dim CompleteString As String = GetMappedValue(textItem.Text)
                    Dim brColor As New SolidBrush(Drawing.Color.Black)
                    Try
                        ' For a barcode font matched by name, the value is uppercased and wrapped
                        ' in asterisks, which act as start and stop characters for Code 39
                        ' barcodes. The barcode is then centered horizontally on the whole output
                        ' width.
                        If textItem.Font.FontValue.Name.Contains("Free 3 of 9") Then
                            ' The item's X location is ignored here. Only its scaled Y location
                            ' positions the barcode.
                            Dim centerPoint As Point = New Point(outputWidth / 2, textItem.Location.Y * outputLocationConversionFactorY + YPAD)
                            CompleteString = "*" & CompleteString.ToUpper & "*"
                            Dim sf As StringFormat = New StringFormat()
                            sf.Alignment = StringAlignment.Center
                            labelGraphicsObj.DrawString(CompleteString, textItem.Font, brColor, centerPoint, sf)
                            sf.Dispose()
                        Else
                            ' Text is placed at its template location times the conversion
                            ' factors: location (50, 20) with both factors 2 lands at (100, 40).
                            Dim leftUpperPoint As Point = New Point(textItem.Location.X * outputLocationConversionFactorX, textItem.Location.Y * outputLocationConversionFactorY + YPAD)
                            labelGraphicsObj.DrawString(CompleteString, textItem.Font, brColor, leftUpperPoint)
                        End If

                    Catch ex As Exception
                        ' A drawing failure on one text item is reported and logged, and the loop
                        ' continues with the next item.
                        objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, , , System.Reflection.MethodInfo.GetCurrentMethod.Name))
                    Finally
                        brColor.Dispose()
                    End Try
                ElseIf graphicItem.GetType Is GetType(ShapeGraphic) Then
                    Dim blackBrush = New SolidBrush(Drawing.Color.Black)
                    Dim p As Pen = New Pen(blackBrush)
                    Dim shapeItem As ShapeGraphic = graphicItem
                    ' Every shape is drawn as a 400 by 400 template-unit rectangle outline,
                    ' whatever its own size. With both factors 2 that gives an 800 by 800 output
                    ' rectangle.
                    labelGraphicsObj.DrawRectangle(p, New Rectangle(shapeItem.Location.X * outputLocationConversionFactorX, shapeItem.Location.Y * outputLocationConversionFactorY, 400.0F * outputLocationConversionFactorX, 400.0F * outputLocationConversionFactorY))
                    p.Dispose()
                    blackBrush.Dispose()
                ElseIf graphicItem.GetType Is GetType(ImageGraphic) Then
                    Dim imageItem As ImageGraphic = graphicItem
                    Dim newImage As Object
                    ' Items named WMF ignore any stored path and load a metafile named after the
                    ' current part.
                    If imageItem.Name.ToUpper = "WMF" Then
                        'We are looking for a wmf-File of part having the same name
                        Try
                            Try
                                ' Tries the part name without folder or extension first, then
                                ' PassedPartName. Each attempt writes the path it tried back into
                                ' the template item, so that change remains on the template after
                                ' this call.
                                imageItem.LocationOfImage = "C:\Router-SELTEVIA\Automation\wmffiles\" & System.IO.Path.GetFileNameWithoutExtension(currentPart.PartName) & ".wmf"
                                newImage = New Metafile(imageItem.LocationOfImage)
                            Catch
                                imageItem.LocationOfImage = "C:\Router-SELTEVIA\Automation\wmffiles\" & currentPart.PassedPartName & ".wmf"
                                newImage = New Metafile(imageItem.LocationOfImage)
                            End Try
                        Catch
                            ' If neither metafile loads, a placeholder picture is drawn in its
                            ' place.
                            imageItem.LocationOfImage = "C:\\Router-SELTEVIA\\Automation\\Samples\\redX.png"
                            newImage = New Drawing.Bitmap(imageItem.LocationOfImage)
                        End Try
                    Else
                        Try
                            ' Other images load from the item's stored path, falling back to the
                            ' same placeholder if loading fails.
                            newImage = New Drawing.Bitmap(imageItem.LocationOfImage)
                        Catch
                            imageItem.LocationOfImage = "C:\\Router-SELTEVIA\\Automation\\Samples\\redX.png"
                            newImage = New Drawing.Bitmap(imageItem.LocationOfImage)
                        End Try
                    End If
                    ' The factors are rounded to whole numbers here, unlike for text positions.
                    ' CInt rounds halves to even, so 2.6 becomes 3 and 2.5 becomes 2, giving a 100
                    ' by 40 item an output size of 300 by 120 or 200 by 80.
                    Dim resizedImage As Image = ResizeImage(newImage, New Size(imageItem.Width * CInt(outputLocationConversionFactorX), imageItem.Height * CInt(outputLocationConversionFactorY)), True)
                    labelGraphicsObj.DrawImage(newImage, imageItem.Location.X * CInt(outputLocationConversionFactorX), imageItem.Location.Y * CInt(outputLocationConversionFactorY) + YPAD, resizedImage.Width, resizedImage.Height)
                    resizedImage.Dispose()
                    ' newImage is declared as Object because it holds either a Metafile or a
                    ' Bitmap, so it is cast to Image to be disposed.
                    DirectCast(newImage, Image).Dispose()
                End If
            Next
            If border Then
                ' The frame is inset 3 pixels from the right and bottom edges: an 800 by 400
                ' output yields 797 by 397.
                AddBorder(outputWidth - XPAD - 3, outputHeight - YPAD - 3, 3)
            End If
            ' Disposed here, inside the Try, so the surface is released only when every item has
            ' drawn successfully.
            labelGraphicsObj.Dispose()

        Catch ex As Exception
            ' A failure outside the per-text handler ends the whole loop. It skips the remaining
            ' items, the border and the disposal of the surface.
            objErrorHandler.ReportAndLogError(objErrorHandler.ReportErrorToGlobalHandler(ex, , , System.Reflection.MethodInfo.GetCurrentMethod.Name))
        End Try
    End Sub

End Class
