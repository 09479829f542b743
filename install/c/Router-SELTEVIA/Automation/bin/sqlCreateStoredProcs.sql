-- Router-SELTEVIA Automation database, stored procedures: every procedure the parts call.
-- 013 telvoDex (bsFunctions.CreateInitialStoredProcedures) sends this file as one batch; it creates the procedure
-- _spCreateStoredProcedures, which creates each procedure when run (bsFunctions.RunCreateStoredProceduresSP).
CREATE PROCEDURE [dbo].[_spCreateStoredProcedures]
AS
BEGIN
EXEC('CREATE PROCEDURE [dbo].[spGetAuditTrails]
AS
BEGIN
SELECT * FROM AuditTrail
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertAuditTrail]
       @AuditText varchar(max),
       @AuditDate datetime
AS
BEGIN
INSERT INTO AuditTrail (AuditText, AuditDate)
VALUES (@AuditText, @AuditDate)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateAuditTrail]
       @AuditText varchar(max),
       @AuditDate datetime,
       @AuditTrailID bigint
AS
BEGIN
UPDATE AuditTrail
SET AuditText = @AuditText,
    AuditDate = @AuditDate
WHERE AuditTrailID = @AuditTrailID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteBatchList]
       @BatchID bigint
AS
BEGIN
DELETE FROM BatchList WHERE BatchID = @BatchID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetBatchLists]
AS
BEGIN
SELECT * FROM BatchList
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertBatchList]
       @BatchGUID varchar(50),
       @JobGUID varchar(50)
AS
BEGIN
INSERT INTO BatchList (BatchGUID, JobGUID)
VALUES (@BatchGUID, @JobGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateBatchList]
       @BatchGUID varchar(50),
       @JobGUID varchar(50),
       @BatchID bigint
AS
BEGIN
UPDATE BatchList
SET BatchGUID = @BatchGUID,
    JobGUID = @JobGUID
WHERE BatchID = @BatchID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteBatchedJobs]
       @BatchGUID varchar(50)
AS
BEGIN
DELETE FROM BatchedJobs WHERE BatchGUID = @BatchGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetBatchedJobs]
AS
BEGIN
SELECT * FROM BatchedJobs
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertBatchedJobs]
       @BatchName varchar(50),
       @BatchGUID varchar(50)
AS
BEGIN
INSERT INTO BatchedJobs (BatchName, BatchGUID)
VALUES (@BatchName, @BatchGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateBatchedJobs]
       @BatchName varchar(50),
       @BatchGUID varchar(50)
AS
BEGIN
UPDATE BatchedJobs
SET BatchName = @BatchName
WHERE BatchGUID = @BatchGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteDefaultDynVars]
       @DynGUID varchar(50)
AS
BEGIN
DELETE FROM DefaultDynVars WHERE DynGUID = @DynGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetDefaultDynVars]
AS
BEGIN
SELECT * FROM DefaultDynVars ORDER BY ID
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertDefaultDynVars]
       @JobGUID varchar(50),
       @DynVarName varchar(50),
       @VarValue varchar(255),
       @DynGUID varchar(50)
AS
BEGIN
INSERT INTO DefaultDynVars (JobGUID, DynVarName, VarValue, DynGUID)
VALUES (@JobGUID, @DynVarName, @VarValue, @DynGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateDefaultDynVars]
       @JobGUID varchar(50),
       @DynVarName varchar(50),
       @VarValue varchar(255),
       @DynGUID varchar(50)
AS
BEGIN
UPDATE DefaultDynVars
SET JobGUID = @JobGUID,
    DynVarName = @DynVarName,
    VarValue = @VarValue
WHERE DynGUID = @DynGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteDynVars]
       @DynGUID varchar(50)
AS
BEGIN
DELETE FROM DynVars WHERE DynGUID = @DynGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetDynVars]
AS
BEGIN
SELECT * FROM DynVars ORDER BY SortID
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertDynVars]
       @JobGUID varchar(50),
       @DynVarName varchar(50),
       @VarValue varchar(255),
       @DynGUID varchar(50)
AS
BEGIN
INSERT INTO DynVars (JobGUID, DynVarName, VarValue, DynGUID)
VALUES (@JobGUID, @DynVarName, @VarValue, @DynGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateDynVars]
       @JobGUID varchar(50),
       @DynVarName varchar(50),
       @VarValue varchar(255),
       @DynGUID varchar(50)
AS
BEGIN
UPDATE DynVars
SET JobGUID = @JobGUID,
    DynVarName = @DynVarName,
    VarValue = @VarValue
WHERE DynGUID = @DynGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteExcLayer]
       @ExcLayerGUID varchar(50)
AS
BEGIN
DELETE FROM ExcLayer WHERE ExcLayerGUID = @ExcLayerGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetExcLayers]
AS
BEGIN
SELECT * FROM ExcLayer
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertExcLayer]
       @LayerName varchar(50),
       @ExcLayerGUID varchar(50)
AS
BEGIN
INSERT INTO ExcLayer (LayerName, ExcLayerGUID)
VALUES (@LayerName, @ExcLayerGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateExcLayer]
       @LayerName varchar(50),
       @ExcLayerGUID varchar(50)
AS
BEGIN
UPDATE ExcLayer
SET LayerName = @LayerName
WHERE ExcLayerGUID = @ExcLayerGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteFolderStructure]
       @FolderGUID varchar(50)
AS
BEGIN
DELETE FROM FolderStructure WHERE FolderGUID = @FolderGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetFolderStructures]
AS
BEGIN
SELECT * FROM FolderStructure
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertFolderStructure]
       @FolderName varchar(50),
       @FolderDesc varchar(255),
       @CreateDate datetime,
       @SubordinateTo varchar(50),
       @FolderGUID varchar(50),
       @Level int
AS
BEGIN
INSERT INTO FolderStructure (FolderName, FolderDesc, CreateDate, SubordinateTo, FolderGUID, [Level])
VALUES (@FolderName, @FolderDesc, @CreateDate, @SubordinateTo, @FolderGUID, @Level)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateFolderStructure]
       @FolderName varchar(50),
       @FolderDesc varchar(255),
       @CreateDate datetime,
       @SubordinateTo varchar(50),
       @FolderGUID varchar(50),
       @Level int
AS
BEGIN
UPDATE FolderStructure
SET FolderName = @FolderName,
    FolderDesc = @FolderDesc,
    CreateDate = @CreateDate,
    SubordinateTo = @SubordinateTo,
    [Level] = @Level
WHERE FolderGUID = @FolderGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteIncLayer]
       @IncLayerGUID varchar(50)
AS
BEGIN
DELETE FROM IncLayer WHERE IncLayerGUID = @IncLayerGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetIncLayers]
AS
BEGIN
SELECT * FROM IncLayer
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertIncLayer]
       @LayerName varchar(50),
       @IncLayerGUID varchar(50)
AS
BEGIN
INSERT INTO IncLayer (LayerName, IncLayerGUID)
VALUES (@LayerName, @IncLayerGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateIncLayer]
       @LayerName varchar(50),
       @IncLayerGUID varchar(50)
AS
BEGIN
UPDATE IncLayer
SET LayerName = @LayerName
WHERE IncLayerGUID = @IncLayerGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetJobDefaults]
AS
BEGIN
SELECT * FROM JobDefaults
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateJobDefaults] 
                   @JobName varchar(50),  
                   @PrimaryDrawing varchar(50),  
                   @PrimaryPost varchar(50),  
                   @SecondaryDrawing varchar(50),  
                   @SecondaryPost varchar(50),  
                   @DOITFile varchar(50),  
                   @PrintNest bit,  
                   @PrintSingleParts bit,  
                   @PartNameRecNum bit,  
                   @MeasurementSystem int,  
                   @NCCodeExtension varchar(50),  
                   @PrimaryDrawingScrap bit,  
                   @SecondaryDrawingScrap bit,  
                   @DefaultMaterial varchar(50),  
                   @DefaultQty bigint,  
                   @NameSpace1 bigint,  
                   @NameSpace2 bigint,  
                   @NameSpace3 bigint,  
                   @NameSpace4 bigint,  
                   @NameSpace5 bigint,  
                   @JobGUID varchar(50),  
                   @DXFLaser bit,  
                   @DontInventoryScrap bit,  
                   @SaveNest bit,  
                   @SaveAnestParts bit,  
                   @Delimiter2 varchar(50),  
                   @Delimiter3 varchar(50),  
                   @Delimiter4 varchar(50),  
                   @Delimiter5 varchar(50),  
                   @LabelInfo1 varchar(50),  
                   @LabelInfo2 varchar(50),  
                   @LabelInfo3 varchar(50),  
                   @LabelInfo4 varchar(50),  
                   @CNCNameSpace1 bigint,  
                   @CNCNameSpace2 bigint,  
                   @CNCNameSpace3 bigint,  
                   @CNCNameSpace4 bigint,  
                   @CNCNameSpace5 bigint,  
                   @JobDescription varchar(50),  
                   @SPCNCNameSpace1 bigint,  
                   @SPCNCNameSpace2 bigint,  
                   @SPCNCNameSpace3 bigint,  
                   @SPCNCNameSpace4 bigint,  
                   @SPCNCNameSpace5 bigint,  
                   @UsePrimaryKnowDrawing bit,  
                   @UsePrimaryPost bit,  
                   @Template bit,  
                   @SaveGeometry bit,  
                   @RepeatedLayout bit,  
                   @QtyPrintLabel bit,  
                   @PrintSingleBarCode bit,  
                   @UseAnestDefaults bit,  
                   @SecondShiftName varchar(50),  
                   @PackingDirection bigint,  
                   @NestingStart varchar(50),  
                   @LabelParts bit,  
                   @LabelRepParts bit,  
                   @LabelTextSize varchar(50),  
                   @SummaryReport bit,  
                   @SummaryTextSize varchar(50),  
                   @Accuracy bigint,  
                   @FileFormat varchar(50),  
                   @ShapeDone bit,  
                   @SheetOrgin bigint,  
                   @PartShapeDone bit,  
                   @SheetNumberPersist bit,  
                   @PrintJobReports bit,  
                   @StartPointLong bit,  
                   @Bridge bit,  
                   @BridgeWidth numeric(18,10),  
                   @MinCornerOffset bigint,  
                   @MinAngle bigint,  
                   @MinBridgePerPart bigint,  
                   @CodeAsSinglePart bit,  
                   @NestPart bit,  
                   @CommonLine bit,  
                   @NestAndCodeSinglePart bit,  
                   @RenameLayers bit,  
                   @SmallArea bigint,  
                   @SequenceSort bigint,  
                   @CreateSummaryReport bit,  
                   @DefaultFillerQty bigint,  
                   @IsIrregularPart bit,  
                   @HasBacksidePart bit,  
                   @LabelInfo5 varchar(99),  
                   @LabelInfo6 varchar(99),  
                   @LabelInfo7 varchar(99),  
                   @LabelInfo8 varchar(99),  
                   @AssemblyUseMasterSettings bit,  
                   @NestHorzSpacing varchar(5),  
                   @NestVertSpacing varchar(5),  
                   @NestLayoutsPerRow varchar(5),  
                   @NestSummaryLocation varchar(5),  
                   @NestSummaryLength varchar(5), 
                   @OpenCartControlCBOKey varchar(2), 
                   @BacksideNesting bit, 
                   @AssemblyLabelsInheritSetting bigint 
AS 
BEGIN 
UPDATE JobDefaults  
SET 		JobName = @JobName,  
PrimaryDrawing = @PrimaryDrawing,  
PrimaryPost = @PrimaryPost,  
SecondaryDrawing = @SecondaryDrawing,  
SecondaryPost = @SecondaryPost,  
DOITFile = @DOITFile,  
PrintNest = @PrintNest,  
PrintSingleParts = @PrintSingleParts,  
PartNameRecNum = @PartNameRecNum,  
MeasurementSystem = @MeasurementSystem,  
NCCodeExtension = @NCCodeExtension,  
PrimaryDrawingScrap = @PrimaryDrawingScrap,  
SecondaryDrawingScrap = @SecondaryDrawingScrap,  
DefaultMaterial = @DefaultMaterial,  
DefaultQty = @DefaultQty,  
NameSpace1 = @NameSpace1,  
NameSpace2 = @NameSpace2,  
NameSpace3 = @NameSpace3,  
NameSpace4 = @NameSpace4,  
NameSpace5 = @NameSpace5,  
JobGUID = @JobGUID,  
DXFLaser = @DXFLaser,  
DontInventoryScrap = @DontInventoryScrap,  
SaveNest = @SaveNest,  
SaveAnestParts = @SaveAnestParts,  
Delimiter2 = @Delimiter2,  
Delimiter3 = @Delimiter3,  
Delimiter4 = @Delimiter4,  
Delimiter5 = @Delimiter5,  
LabelInfo1 = @LabelInfo1,  
LabelInfo2 = @LabelInfo2,  
LabelInfo3 = @LabelInfo3,  
LabelInfo4 = @LabelInfo4,  
CNCNameSpace1 = @CNCNameSpace1,  
CNCNameSpace2 = @CNCNameSpace2,  
CNCNameSpace3 = @CNCNameSpace3,  
CNCNameSpace4 = @CNCNameSpace4,  
CNCNameSpace5 = @CNCNameSpace5,  
JobDescription = @JobDescription,  
SPCNCNameSpace1 = @SPCNCNameSpace1,  
SPCNCNameSpace2 = @SPCNCNameSpace2,  
SPCNCNameSpace3 = @SPCNCNameSpace3,  
SPCNCNameSpace4 = @SPCNCNameSpace4,  
SPCNCNameSpace5 = @SPCNCNameSpace5,  
UsePrimaryKnowDrawing = @UsePrimaryKnowDrawing,  
UsePrimaryPost = @UsePrimaryPost,  
Template = @Template,  
SaveGeometry = @SaveGeometry,  
RepeatedLayout = @RepeatedLayout,  
QtyPrintLabel = @QtyPrintLabel,  
PrintSingleBarCode = @PrintSingleBarCode,  
UseAnestDefaults = @UseAnestDefaults,  
SecondShiftName = @SecondShiftName,  
PackingDirection = @PackingDirection,  
NestingStart = @NestingStart,  
LabelParts = @LabelParts,  
LabelRepParts = @LabelRepParts,  
LabelTextSize = @LabelTextSize,  
SummaryReport = @SummaryReport,  
SummaryTextSize = @SummaryTextSize,  
Accuracy = @Accuracy,  
FileFormat = @FileFormat,  
ShapeDone = @ShapeDone,  
SheetOrgin = @SheetOrgin,  
PartShapeDone = @PartShapeDone,  
SheetNumberPersist = @SheetNumberPersist,  
PrintJobReports = @PrintJobReports,  
StartPointLong = @StartPointLong,  
Bridge = @Bridge,  
BridgeWidth = @BridgeWidth,  
MinCornerOffset = @MinCornerOffset,  
MinAngle = @MinAngle,  
MinBridgePerPart = @MinBridgePerPart,  
CodeAsSinglePart = @CodeAsSinglePart,  
NestPart = @NestPart,  
CommonLine = @CommonLine,  
NestAndCodeSinglePart = @NestAndCodeSinglePart,  
RenameLayers = @RenameLayers,  
SmallArea = @SmallArea,  
SequenceSort = @SequenceSort,  
CreateSummaryReport = @CreateSummaryReport,  
DefaultFillerQty = @DefaultFillerQty,  
IsIrregularPart = @IsIrregularPart,  
HasBacksidePart = @HasBacksidePart,  
LabelInfo5 = @LabelInfo5,  
LabelInfo6 = @LabelInfo6,  
LabelInfo7 = @LabelInfo7,  
LabelInfo8 = @LabelInfo8,  
AssemblyUseMasterSettings = @AssemblyUseMasterSettings,  
NestHorzSpacing = @NestHorzSpacing,  
NestVertSpacing = @NestVertSpacing,  
NestLayoutsPerRow = @NestLayoutsPerRow,  
NestSummaryLocation = @NestSummaryLocation,  
NestSummaryLength = @NestSummaryLength, 
OpenCartControlCBOKey = @OpenCartControlCBOKey, 
BacksideNesting = @BacksideNesting, 
AssemblyLabelsInheritSetting = @AssemblyLabelsInheritSetting 
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteJobRecord]
       @JobGUID varchar(50)
AS
BEGIN
DELETE FROM JobRecord WHERE JobGUID = @JobGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetJobRecords]
AS
BEGIN
SELECT * FROM JobRecord ORDER BY JobName
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertJobRecord] 
                   @JobGUID varchar(50),  
                   @FolderGUID varchar(50), 
                   @JobName varchar(50), 
                   @RowHeader varchar(50), 
                   @Mac2CodeVersion varchar(50), 
                   @NumOfDynamicVars bigint, 
                   @PrimaryDrawing varchar(50), 
                   @PrimaryPost varchar(50), 
                   @SecondaryDrawing varchar(50), 
                   @SecondaryPost varchar(50), 
                   @DOITFile varchar(50), 
                   @empty varchar(50), 
                   @PrintNest bit, 
                   @PrintSingleParts bit, 
                   @PartNameRecNum bit, 
                   @MeasurementSystem int, 
                   @NCCodeExtension varchar(50), 
                   @PrimaryDrawingScrap bit, 
                   @SecondaryDrawingScrap bit, 
                   @DefaultACADPrinter varchar(254), 
                   @DefaultMaterial varchar(50), 
                   @DateCreated	datetime, 
                   @DateUpdated datetime, 
                   @DefaultQty bigint, 
                   @NameSpace1 bigint, 
                   @NameSpace2 bigint, 
                   @NameSpace3 bigint, 
                   @NameSpace4 bigint, 
                   @NameSpace5 bigint, 
                   @Imported bit, 
                   @DXFLaser bit, 
                   @DontInventoryScrap bit, 
                   @SaveNest bit, 
                   @SaveAnestParts bit, 
                   @Delimiter2 varchar(50), 
                   @Delimiter3 varchar(50), 
                   @Delimiter4 varchar(50), 
                   @Delimiter5 varchar(50), 
                   @LabelInfo1 varchar(50), 
                   @LabelInfo2 varchar(50), 
                   @LabelInfo3 varchar(50), 
                   @LabelInfo4 varchar(50), 
                   @CNCNameSpace1 bigint, 
                   @CNCNameSpace2 bigint, 
                   @CNCNameSpace3 bigint, 
                   @CNCNameSpace4 bigint, 
                   @CNCNameSpace5 bigint, 
                   @JobDescription varchar(50), 
                   @SPCNCNameSpace1 bigint, 
                   @SPCNCNameSpace2 bigint, 
                   @SPCNCNameSpace3 bigint, 
                   @SPCNCNameSpace4 bigint, 
                   @SPCNCNameSpace5 bigint, 
                   @UsePrimaryKnowDrawing bit, 
                   @UsePrimaryPost bit, 
                   @Template bit, 
                   @SaveGeometry bit, 
                   @RepeatedLayout bit, 
                   @QtyPrintLabel bit, 
                   @PrintSingleBarCode bit, 
                   @UseAnestDefaults bit, 
                   @SecondShiftName varchar(50), 
                   @PackingDirection bigint, 
                   @NestingStart varchar(50), 
                   @LabelParts bit, 
                   @LabelRepParts bit, 
                   @LabelTextSize varchar(50), 
                   @SummaryReport bit, 
                   @SummaryTextSize varchar(50), 
                   @Accuracy bigint, 
                   @FileFormat varchar(50), 
                   @ShapeDone bit, 
                   @SheetOrgin bigint, 
                   @PartShapeDone bit, 
                   @SheetNumberPersist bit, 
                   @PrintJobReports bit, 
                   @StartPointLong bit, 
                   @Bridge bit, 
                   @BridgeWidth numeric(18,10), 
                   @MinCornerOffset bigint, 
                   @MinAngle bigint, 
                   @MinBridgePerPart bigint, 
                   @CodeAsSinglePart bit, 
                   @NestPart bit, 
                   @CommonLine bit, 
                   @NestAndCodeSinglePart bit, 
                   @RenameLayers bit, 
                   @SmallArea bigint, 
                   @SequenceSort bigint,  
                   @CreateSummaryReport bit,  
                   @DefaultFillerQty bigint,  
                   @IsIrregularPart bit,  
                   @HasBacksidePart bit,  
                   @LabelInfo5 varchar(99),  
                   @LabelInfo6 varchar(99),  
                   @LabelInfo7 varchar(99),  
                   @LabelInfo8 varchar(99),  
                   @AssemblyUseMasterSettings bit,  
                   @NestHorzSpacing varchar(5),  
                   @NestVertSpacing varchar(5),  
                   @NestLayoutsPerRow varchar(5),  
                   @NestSummaryLocation varchar(5),  
                   @NestSummaryLength varchar(5), 
                   @BacksideNesting bit, 
                   @OpenCartControlCBOKey varchar(2), 
                   @AssemblyLabelsInheritSetting BigInt 
AS 
BEGIN 
INSERT INTO JobRecord (JobGUID, FolderGUID, JobName, RowHeader, Mac2CodeVersion, NumOfDynamicVars, PrimaryDrawing, PrimaryPost, SecondaryDrawing, SecondaryPost, DOITFile, empty, PrintNest, PrintSingleParts, PartNameRecNum, MeasurementSystem, NCCodeExtension, PrimaryDrawingScrap, SecondaryDrawingScrap, DefaultACADPrinter, DefaultMaterial, DateCreated, DateUpdated, DefaultQty, NameSpace1, NameSpace2, NameSpace3, NameSpace4, NameSpace5, Imported, DXFLaser, DontInventoryScrap, SaveNest, SaveAnestParts, Delimiter2, Delimiter3, Delimiter4, Delimiter5, LabelInfo1, LabelInfo2, LabelInfo3, LabelInfo4, CNCNameSpace1, CNCNameSpace2, CNCNameSpace3, CNCNameSpace4, CNCNameSpace5, JobDescription, SPCNCNameSpace1, SPCNCNameSpace2, SPCNCNameSpace3, SPCNCNameSpace4, SPCNCNameSpace5, UsePrimaryKnowDrawing, UsePrimaryPost, Template, SaveGeometry, RepeatedLayout, QtyPrintLabel, PrintSingleBarCode, UseAnestDefaults, SecondShiftName, PackingDirection, NestingStart, LabelParts, LabelRepParts, LabelTextSize, SummaryReport, SummaryTextSize, Accuracy, FileFormat, ShapeDone, SheetOrgin, PartShapeDone, SheetNumberPersist, PrintJobReports, StartPointLong, Bridge, BridgeWidth, MinCornerOffset, MinAngle, MinBridgePerPart, CodeAsSinglePart, NestPart, CommonLine, NestAndCodeSinglePart, RenameLayers, SmallArea, SequenceSort,  CreateSummaryReport,  DefaultFillerQty,  IsIrregularPart,  HasBacksidePart,  LabelInfo5,  LabelInfo6,  LabelInfo7,  LabelInfo8,  AssemblyUseMasterSettings,  NestHorzSpacing,  NestVertSpacing,  NestLayoutsPerRow,  NestSummaryLocation,  NestSummaryLength, OpenCartControlCBOKey, BacksideNesting, AssemblyLabelsInheritSetting) 
VALUES (@JobGUID, @FolderGUID, @JobName, @RowHeader, @Mac2CodeVersion, @NumOfDynamicVars, @PrimaryDrawing, @PrimaryPost, @SecondaryDrawing, @SecondaryPost, @DOITFile, @empty, @PrintNest, @PrintSingleParts, @PartNameRecNum, @MeasurementSystem, @NCCodeExtension, @PrimaryDrawingScrap, @SecondaryDrawingScrap, @DefaultACADPrinter, @DefaultMaterial, @DateCreated, @DateUpdated, @DefaultQty, @NameSpace1, @NameSpace2, @NameSpace3, @NameSpace4, @NameSpace5, @Imported, @DXFLaser, @DontInventoryScrap, @SaveNest, @SaveAnestParts, @Delimiter2, @Delimiter3, @Delimiter4, @Delimiter5, @LabelInfo1, @LabelInfo2, @LabelInfo3, @LabelInfo4, @CNCNameSpace1, @CNCNameSpace2, @CNCNameSpace3, @CNCNameSpace4, @CNCNameSpace5, @JobDescription, @SPCNCNameSpace1, @SPCNCNameSpace2, @SPCNCNameSpace3, @SPCNCNameSpace4, @SPCNCNameSpace5, @UsePrimaryKnowDrawing, @UsePrimaryPost, @Template, @SaveGeometry, @RepeatedLayout, @QtyPrintLabel, @PrintSingleBarCode, @UseAnestDefaults, @SecondShiftName, @PackingDirection, @NestingStart, @LabelParts, @LabelRepParts, @LabelTextSize, @SummaryReport, @SummaryTextSize, @Accuracy, @FileFormat, @ShapeDone, @SheetOrgin, @PartShapeDone, @SheetNumberPersist, @PrintJobReports, @StartPointLong, @Bridge, @BridgeWidth, @MinCornerOffset, @MinAngle, @MinBridgePerPart, @CodeAsSinglePart, @NestPart, @CommonLine, @NestAndCodeSinglePart, @RenameLayers, @SmallArea, @SequenceSort,  @CreateSummaryReport,  @DefaultFillerQty,  @IsIrregularPart,  @HasBacksidePart,  @LabelInfo5,  @LabelInfo6,  @LabelInfo7,  @LabelInfo8,  @AssemblyUseMasterSettings,  @NestHorzSpacing,  @NestVertSpacing,  @NestLayoutsPerRow,  @NestSummaryLocation,  @NestSummaryLength, @OpenCartControlCBOKey, @BacksideNesting, @AssemblyLabelsInheritSetting) 
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateJobRecord] 
           @JobGUID varchar(50),  
           @FolderGUID varchar(50),  
           @JobName varchar(50),  
           @RowHeader varchar(50),  
           @Mac2CodeVersion varchar(50),  
           @NumOfDynamicVars bigint,  
           @PrimaryDrawing varchar(50),  
           @PrimaryPost varchar(50),  
           @SecondaryDrawing varchar(50),  
           @SecondaryPost varchar(50),  
           @DOITFile varchar(50),  
           @empty varchar(50),  
           @PrintNest bit,  
           @PrintSingleParts bit,  
           @PartNameRecNum bit,  
           @MeasurementSystem int,  
           @NCCodeExtension varchar(50),  
           @PrimaryDrawingScrap bit,  
           @SecondaryDrawingScrap bit,  
           @DefaultACADPrinter varchar(254),  
           @DefaultMaterial varchar(50),  
           @DateCreated	datetime,  
           @DateUpdated datetime,  
           @DefaultQty bigint,  
           @NameSpace1 bigint,  
           @NameSpace2 bigint,  
           @NameSpace3 bigint,  
           @NameSpace4 bigint,  
           @NameSpace5 bigint,  
           @Imported bit,  
           @DXFLaser bit,  
           @DontInventoryScrap bit,  
           @SaveNest bit,  
           @SaveAnestParts bit,  
           @Delimiter2 varchar(50),  
           @Delimiter3 varchar(50),  
           @Delimiter4 varchar(50),  
           @Delimiter5 varchar(50),  
           @LabelInfo1 varchar(50),  
           @LabelInfo2 varchar(50),  
           @LabelInfo3 varchar(50),  
           @LabelInfo4 varchar(50),  
           @CNCNameSpace1 bigint,  
           @CNCNameSpace2 bigint,  
           @CNCNameSpace3 bigint,  
           @CNCNameSpace4 bigint,  
           @CNCNameSpace5 bigint,  
           @JobDescription varchar(50),  
           @SPCNCNameSpace1 bigint,  
           @SPCNCNameSpace2 bigint,  
           @SPCNCNameSpace3 bigint,  
           @SPCNCNameSpace4 bigint,  
           @SPCNCNameSpace5 bigint,  
           @UsePrimaryKnowDrawing bit,  
           @UsePrimaryPost bit,  
           @Template bit,  
           @SaveGeometry bit,  
           @RepeatedLayout bit,  
           @QtyPrintLabel bit,  
           @PrintSingleBarCode bit,  
           @UseAnestDefaults bit,  
           @SecondShiftName varchar(50),  
           @PackingDirection bigint,  
           @NestingStart varchar(50),  
           @LabelParts bit,  
           @LabelRepParts bit,  
           @LabelTextSize varchar(50),  
           @SummaryReport bit,  
           @SummaryTextSize varchar(50),  
           @Accuracy bigint,  
           @FileFormat varchar(50),  
           @ShapeDone bit,  
           @SheetOrgin bigint,  
           @PartShapeDone bit,  
           @SheetNumberPersist bit,  
           @PrintJobReports bit,  
           @StartPointLong bit,  
           @Bridge bit,  
           @BridgeWidth numeric(18,10),  
           @MinCornerOffset bigint,  
           @MinAngle bigint,  
           @MinBridgePerPart bigint,  
           @CodeAsSinglePart bit,  
           @NestPart bit,  
           @CommonLine bit,  
           @NestAndCodeSinglePart bit,  
           @RenameLayers bit,  
           @SmallArea bigint,  
           @SequenceSort bigint,  
           @CreateSummaryReport bit,  
           @DefaultFillerQty bigint,  
           @IsIrregularPart bit,  
           @HasBacksidePart bit,  
           @LabelInfo5 varchar(99),  
           @LabelInfo6 varchar(99),  
           @LabelInfo7 varchar(99),  
           @LabelInfo8 varchar(99),  
           @AssemblyUseMasterSettings bit,  
           @NestHorzSpacing varchar(5),  
           @NestVertSpacing varchar(5),  
           @NestLayoutsPerRow varchar(5),  
           @NestSummaryLocation varchar(5),  
           @NestSummaryLength varchar(5),  
           @BacksideNesting bit, 
           @OpenCartControlCBOKey varchar(2), 
           @AssemblyLabelsInheritSetting BigInt 
AS 
BEGIN  
UPDATE JobRecord 
SET FolderGUID =           @FolderGUID,  
JobName =           @JobName,  
RowHeader =           @RowHeader,  
Mac2CodeVersion =           @Mac2CodeVersion,  
NumOfDynamicVars =           @NumOfDynamicVars,  
PrimaryDrawing =           @PrimaryDrawing,  
PrimaryPost =           @PrimaryPost,  
SecondaryDrawing =           @SecondaryDrawing,  
SecondaryPost =           @SecondaryPost,  
DOITFile =           @DOITFile,  
Empty =           @empty,  
PrintNest =           @PrintNest,  
PrintSingleParts =           @PrintSingleParts,  
PartNameRecNum =           @PartNameRecNum,  
MeasurementSystem =           @MeasurementSystem,  
NCCodeExtension =           @NCCodeExtension,  
PrimaryDrawingScrap =           @PrimaryDrawingScrap,  
SecondaryDrawingScrap =           @SecondaryDrawingScrap,  
DefaultACADPrinter =           @DefaultACADPrinter,  
DefaultMaterial =           @DefaultMaterial,  
DateCreated =           @DateCreated,  
DateUpdated =           @DateUpdated,  
DefaultQty =           @DefaultQty,  
NameSpace1 =           @NameSpace1,  
NameSpace2 =           @NameSpace2,  
NameSpace3 =           @NameSpace3,  
NameSpace4 =           @NameSpace4,  
NameSpace5 =           @NameSpace5,  
Imported =           @Imported,  
DXFLaser =           @DXFLaser,  
DontInventoryScrap =           @DontInventoryScrap,  
SaveNest =           @SaveNest,  
SaveAnestParts =           @SaveAnestParts,  
Delimiter2 =           @Delimiter2,  
Delimiter3 =           @Delimiter3,  
Delimiter4 =           @Delimiter4,  
Delimiter5 =           @Delimiter5,  
LabelInfo1 =           @LabelInfo1,  
LabelInfo2 =           @LabelInfo2,  
LabelInfo3 =           @LabelInfo3,  
LabelInfo4 =           @LabelInfo4,  
CNCNameSpace1 =           @CNCNameSpace1,  
CNCNameSpace2 =           @CNCNameSpace2,  
CNCNameSpace3 =           @CNCNameSpace3,  
CNCNameSpace4 =           @CNCNameSpace4,  
CNCNameSpace5 =           @CNCNameSpace5,  
JobDescription =           @JobDescription,  
SPCNCNameSpace1 =           @SPCNCNameSpace1,  
SPCNCNameSpace2 =           @SPCNCNameSpace2,  
SPCNCNameSpace3 =           @SPCNCNameSpace3,  
SPCNCNameSpace4 =           @SPCNCNameSpace4,  
SPCNCNameSpace5 =           @SPCNCNameSpace5,  
UsePrimaryKnowDrawing =           @UsePrimaryKnowDrawing,  
UsePrimaryPost =           @UsePrimaryPost,  
Template =           @Template,  
SaveGeometry =           @SaveGeometry,  
RepeatedLayout =           @RepeatedLayout,  
QtyPrintLabel =           @QtyPrintLabel,  
PrintSingleBarCode =           @PrintSingleBarCode,  
UseAnestDefaults =           @UseAnestDefaults,  
SecondShiftName =           @SecondShiftName,  
PackingDirection =           @PackingDirection,  
NestingStart =           @NestingStart,  
LabelParts =           @LabelParts,  
LabelRepParts =           @LabelRepParts,  
LabelTextSize =           @LabelTextSize,  
SummaryReport =           @SummaryReport,  
SummaryTextSize =           @SummaryTextSize,  
Accuracy =           @Accuracy,  
FileFormat =           @FileFormat,  
ShapeDone =           @ShapeDone,  
SheetOrgin =           @SheetOrgin,  
PartShapeDone =           @PartShapeDone,  
SheetNumberPersist =           @SheetNumberPersist,  
PrintJobReports =           @PrintJobReports,  
StartPointLong =           @StartPointLong,  
Bridge =           @Bridge,  
BridgeWidth =           @BridgeWidth,  
MinCornerOffset =           @MinCornerOffset,  
MinAngle =           @MinAngle,  
MinBridgePerPart =           @MinBridgePerPart,  
CodeAsSinglePart =           @CodeAsSinglePart,  
NestPart =           @NestPart,  
CommonLine =           @CommonLine,  
NestAndCodeSinglePart =           @NestAndCodeSinglePart,  
RenameLayers =           @RenameLayers,  
SmallArea =           @SmallArea,  
SequenceSort =           @SequenceSort,  
CreateSummaryReport =           @CreateSummaryReport,  
DefaultFillerQty =           @DefaultFillerQty,  
IsIrregularPart =           @IsIrregularPart,  
HasBacksidePart =           @HasBacksidePart,  
LabelInfo5 =           @LabelInfo5,  
LabelInfo6 =           @LabelInfo6,  
LabelInfo7 =           @LabelInfo7,  
LabelInfo8 =           @LabelInfo8,  
AssemblyUseMasterSettings =           @AssemblyUseMasterSettings,  
NestHorzSpacing =           @NestHorzSpacing,  
NestVertSpacing =           @NestVertSpacing,  
NestLayoutsPerRow =           @NestLayoutsPerRow,  
NestSummaryLocation =           @NestSummaryLocation,  
NestSummaryLength =           @NestSummaryLength, 
OpenCartControlCBOKey =    @OpenCartControlCBOKey, 
BacksideNesting =    @BacksideNesting, 
AssemblyLabelsInheritSetting = @AssemblyLabelsInheritSetting 
WHERE JobGUID =           @JobGUID 
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteLabelCaptions]
       @id bigint
AS
BEGIN
DELETE FROM LabelCaptions WHERE id = @id
END')
EXEC('CREATE PROCEDURE [dbo].[spGetLabelCaptions]
AS
BEGIN
SELECT * FROM LabelCaptions
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertLabelCaptions]
       @PartName varchar(50),
       @PartMaterial varchar(50),
       @Quantity varchar(50),
       @XDIM varchar(50),
       @YDIM varchar(50),
       @ZDIM varchar(50),
       @PartDesc varchar(50),
       @JobInfo1 varchar(50),
       @JobInfo2 varchar(50),
       @JobInfo3 varchar(50),
       @JobInfo4 varchar(50),
       @JobInfo5 varchar(99),
       @JobInfo6 varchar(99),
       @JobInfo7 varchar(99),
       @JobInfo8 varchar(99)
AS
BEGIN
INSERT INTO LabelCaptions (PartName, PartMaterial, Quantity, XDIM, YDIM, ZDIM, PartDesc, JobInfo1, JobInfo2, JobInfo3, JobInfo4, JobInfo5, JobInfo6, JobInfo7, JobInfo8)
VALUES (@PartName, @PartMaterial, @Quantity, @XDIM, @YDIM, @ZDIM, @PartDesc, @JobInfo1, @JobInfo2, @JobInfo3, @JobInfo4, @JobInfo5, @JobInfo6, @JobInfo7, @JobInfo8)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateLabelCaptions]
       @PartName varchar(50),
       @PartMaterial varchar(50),
       @Quantity varchar(50),
       @XDIM varchar(50),
       @YDIM varchar(50),
       @ZDIM varchar(50),
       @PartDesc varchar(50),
       @JobInfo1 varchar(50),
       @JobInfo2 varchar(50),
       @JobInfo3 varchar(50),
       @JobInfo4 varchar(50),
       @JobInfo5 varchar(99),
       @JobInfo6 varchar(99),
       @JobInfo7 varchar(99),
       @JobInfo8 varchar(99),
       @id bigint
AS
BEGIN
UPDATE LabelCaptions
SET PartName = @PartName,
    PartMaterial = @PartMaterial,
    Quantity = @Quantity,
    XDIM = @XDIM,
    YDIM = @YDIM,
    ZDIM = @ZDIM,
    PartDesc = @PartDesc,
    JobInfo1 = @JobInfo1,
    JobInfo2 = @JobInfo2,
    JobInfo3 = @JobInfo3,
    JobInfo4 = @JobInfo4,
    JobInfo5 = @JobInfo5,
    JobInfo6 = @JobInfo6,
    JobInfo7 = @JobInfo7,
    JobInfo8 = @JobInfo8
WHERE id = @id
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteLabels]
       @LabelGUID varchar(50)
AS
BEGIN
DELETE FROM Labels WHERE LabelGUID = @LabelGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetLabels]
AS
BEGIN
SELECT * FROM Labels
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertLabels]
       @JobGUID varchar(50),
       @LabelField1 varchar(255),
       @LabelField2 varchar(255),
       @LabelField3 varchar(255),
       @LabelField4 varchar(255),
       @LabelField5 varchar(255),
       @LabelField6 varchar(255),
       @LabelField7 varchar(255),
       @LabelField8 varchar(255),
       @LabelField9 varchar(255),
       @LabelField10 varchar(255),
       @LabelGUID varchar(50)
AS
BEGIN
INSERT INTO Labels (JobGUID, LabelField1, LabelField2, LabelField3, LabelField4, LabelField5, LabelField6, LabelField7, LabelField8, LabelField9, LabelField10, LabelGUID)
VALUES (@JobGUID, @LabelField1, @LabelField2, @LabelField3, @LabelField4, @LabelField5, @LabelField6, @LabelField7, @LabelField8, @LabelField9, @LabelField10, @LabelGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateLabels]
       @JobGUID varchar(50),
       @LabelField1 varchar(255),
       @LabelField2 varchar(255),
       @LabelField3 varchar(255),
       @LabelField4 varchar(255),
       @LabelField5 varchar(255),
       @LabelField6 varchar(255),
       @LabelField7 varchar(255),
       @LabelField8 varchar(255),
       @LabelField9 varchar(255),
       @LabelField10 varchar(255),
       @LabelGUID varchar(50)
AS
BEGIN
UPDATE Labels
SET JobGUID = @JobGUID,
    LabelField1 = @LabelField1,
    LabelField2 = @LabelField2,
    LabelField3 = @LabelField3,
    LabelField4 = @LabelField4,
    LabelField5 = @LabelField5,
    LabelField6 = @LabelField6,
    LabelField7 = @LabelField7,
    LabelField8 = @LabelField8,
    LabelField9 = @LabelField9,
    LabelField10 = @LabelField10
WHERE LabelGUID = @LabelGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteLimitCheckerResults]
       @LimitGUID varchar(50)
AS
BEGIN
DELETE FROM LimitCheckerResults WHERE LimitGUID = @LimitGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetLimitCheckerResults]
AS
BEGIN
SELECT * FROM LimitCheckerResults
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertLimitCheckerResults]
       @CodeFile varchar(100),
       @LineNum varchar(7),
       @Axis varchar(5),
       @EffectiveLimit varchar(10),
       @LowerLimit varchar(10),
       @UpperLimit varchar(10),
       @LimitGUID varchar(50)
AS
BEGIN
INSERT INTO LimitCheckerResults (CodeFile, LineNum, Axis, EffectiveLimit, LowerLimit, UpperLimit, LimitGUID)
VALUES (@CodeFile, @LineNum, @Axis, @EffectiveLimit, @LowerLimit, @UpperLimit, @LimitGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateLimitCheckerResults]
       @CodeFile varchar(100),
       @LineNum varchar(7),
       @Axis varchar(5),
       @EffectiveLimit varchar(10),
       @LowerLimit varchar(10),
       @UpperLimit varchar(10),
       @LimitGUID varchar(50)
AS
BEGIN
UPDATE LimitCheckerResults
SET CodeFile = @CodeFile,
    LineNum = @LineNum,
    Axis = @Axis,
    EffectiveLimit = @EffectiveLimit,
    LowerLimit = @LowerLimit,
    UpperLimit = @UpperLimit
WHERE LimitGUID = @LimitGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteLogEntry]
       @LogGUID varchar(50)
AS
BEGIN
DELETE FROM LogEntry WHERE LogGUID = @LogGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetLogEntries]
AS
BEGIN
SELECT * FROM LogEntry
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertLogEntry]
       @JobGUID varchar(50),
       @LogType bigint,
       @LogDate datetime,
       @LogText varchar(max),
       @LogGUID varchar(50)
AS
BEGIN
INSERT INTO LogEntry (JobGUID, LogType, LogDate, LogText, LogGUID)
VALUES (@JobGUID, @LogType, @LogDate, @LogText, @LogGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateLogEntry]
       @JobGUID varchar(50),
       @LogType bigint,
       @LogDate datetime,
       @LogText varchar(max),
       @LogGUID varchar(50)
AS
BEGIN
UPDATE LogEntry
SET JobGUID = @JobGUID,
    LogType = @LogType,
    LogDate = @LogDate,
    LogText = @LogText
WHERE LogGUID = @LogGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteMatCrossRef]
       @CrossRefId bigint
AS
BEGIN
DELETE FROM MatCrossRef WHERE CrossRefID = @CrossRefId
END')
EXEC('CREATE PROCEDURE [dbo].[spGetMatCrossRefs]
AS
BEGIN
SELECT * FROM MatCrossRef
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertMatCrossRef]
       @MaterialId bigint,
       @PostFile varchar(100),
       @KnowDrawing varchar(100),
       @MatDesc varchar(max)
AS
BEGIN
INSERT INTO MatCrossRef (MaterialID, PostFile, KnowDrawing, MatDesc)
VALUES (@MaterialId, @PostFile, @KnowDrawing, @MatDesc)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateMatCrossRef]
       @MaterialId bigint,
       @PostFile varchar(100),
       @KnowDrawing varchar(100),
       @MatDesc varchar(max),
       @CrossRefId bigint
AS
BEGIN
UPDATE MatCrossRef
SET MaterialID = @MaterialId,
    PostFile = @PostFile,
    KnowDrawing = @KnowDrawing,
    MatDesc = @MatDesc
WHERE CrossRefID = @CrossRefId
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteMaterials]
       @MaterialId bigint
AS
BEGIN
DELETE FROM Materials WHERE MaterialID = @MaterialId
END')
EXEC('CREATE PROCEDURE [dbo].[spGetMaterials]
AS
BEGIN
SELECT * FROM Materials
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertMaterials] 
       @MatDesc varchar(MAX), 
		@MatCode varchar(50), 
		@Thickness varchar(50), 
		@MinDropOff varchar(50), 
		@YDim varchar(50), 
		@XDim varchar(50), 
		@BridgeWidth varchar(50), 
		@Rotation varchar(50), 
		@Attribute1 varchar(50), 
		@Attribute2 varchar(50), 
		@Attribute3 varchar(50), 
		@Attribute4 varchar(50), 
		@Attribute5 varchar(50), 
		@DisableScrap bit, 
		@MaterialHandlingCode varchar(4), 
		@Deleted bit, 
		@LEdgeAllowance varchar(50), 
		@REdgeAllowance varchar(50), 
		@TEdgeAllowance varchar(50), 
		@BEdgeAllowance varchar(50), 
		@CutScrap bit, 
		@UseScrap bit, 
		@InventoryScrap bit, 
		@ScrapCutDistFromPart varchar(50), 
		@Z0IsTop bit, 
       @Cost varchar(10), 
       @NestType varchar(4), 
		@IrEdgeAllowance varchar(50), 
       @JobsPerCart varchar(4), 
       @OpenCartThreshold varchar(4), 
       @Qty varchar(3), 
       @Priority varchar(2), 
       @AltMatDecreaseQty bit 
AS 
BEGIN
INSERT INTO Materials (MatDesc, MatCode, Thickness, MinDropOff, YDim, XDim, BridgeWidth, Rotation, Attribute1, Attribute2, Attribute3, Attribute4, Attribute5, DisableScrap, MaterialHandlingCode, Deleted, LEdgeAllowance, REdgeAllowance, TEdgeAllowance, BEdgeAllowance, CutScrap, UseScrap, InventoryScrap, ScrapCutDistFromPart, Z0IsTop, Cost, NestType, IrEdgeAllowance, JobsPerCart, OpenCartThreshold, Qty, Priority, AltMatDecreaseQty) 
VALUES (@MatDesc, @MatCode, @Thickness, @MinDropOff, @YDim, @XDim, @BridgeWidth, @Rotation, @Attribute1, @Attribute2, @Attribute3, @Attribute4, @Attribute5, @DisableScrap, @MaterialHandlingCode, @Deleted, @LEdgeAllowance, @REdgeAllowance, @TEdgeAllowance, @BEdgeAllowance, @CutScrap, @UseScrap, @InventoryScrap, @ScrapCutDistFromPart, @Z0IsTop, @Cost, @NestType, @IrEdgeAllowance, @JobsPerCart, @OpenCartThreshold, @Qty, @Priority, @AltMatDecreaseQty) 
End')
EXEC('CREATE PROCEDURE [dbo].[spUpdateMaterials] 
       @MaterialID bigint,  
		@MatDesc varchar(MAX), 
		@MatCode varchar(50), 
		@Thickness varchar(50), 
		@MinDropOff varchar(50), 
		@YDim varchar(50), 
		@XDim varchar(50), 
		@BridgeWidth varchar(50), 
		@Rotation varchar(50), 
		@Attribute1 varchar(50), 
		@Attribute2 varchar(50), 
		@Attribute3 varchar(50), 
		@Attribute4 varchar(50), 
		@Attribute5 varchar(50), 
		@DisableScrap bit, 
		@MaterialHandlingCode varchar(4), 
		@Deleted bit, 
		@LEdgeAllowance varchar(50), 
		@REdgeAllowance varchar(50), 
		@TEdgeAllowance varchar(50), 
		@BEdgeAllowance varchar(50), 
		@CutScrap bit, 
		@UseScrap bit, 
		@InventoryScrap bit, 
		@ScrapCutDistFromPart varchar(50), 
		@Z0IsTop bit, 
       @NestType varchar(4), 
       @Cost varchar(10), 
		@IrEdgeAllowance varchar(50), 
       @JobsPerCart varchar(4), 
       @OpenCartThreshold varchar(4), 
       @Qty varchar(3), 
       @Priority varchar(2), 
       @AltMatDecreaseQty bit 
AS 
BEGIN 
UPDATE Materials  
SET 	MatDesc = @MatDesc,  
   MatCode = @MatCode,  
   Thickness = @Thickness,  
   MinDropOff = @MinDropOff,  
   YDim = @YDim,  
   XDim = @XDim,  
   BridgeWidth = @BridgeWidth,  
   Rotation = @Rotation,  
   Attribute1= @Attribute1,  
   Attribute2= @Attribute2,  
   Attribute3= @Attribute3,  
   Attribute4= @Attribute4,  
   Attribute5= @Attribute5,  
   DisableScrap = @DisableScrap, 
   MaterialHandlingCode = @MaterialHandlingCode,  
   Deleted = @Deleted,  
   LEdgeAllowance = @LEdgeAllowance,  
   REdgeAllowance = @REdgeAllowance,  
   TEdgeAllowance = @TEdgeAllowance,  
   BEdgeAllowance = @BEdgeAllowance,  
   CutScrap = @CutScrap,  
   UseScrap = @UseScrap,  
   InventoryScrap = @InventoryScrap,  
   ScrapCutDistFromPart = @ScrapCutDistFromPart,  
   Z0IsTop = @Z0IsTop, 
   NestType = @NestType, 
   Cost = @Cost, 
   IrEdgeAllowance = @IrEdgeAllowance, 
   JobsPerCart = @JobsPerCart, 
   OpenCartThreshold = @OpenCartThreshold, 
   Qty = @Qty, 
   Priority = @Priority,    AltMatDecreaseQty = @AltMatDecreaseQty 
WHERE MaterialID = @MaterialID 
End')
EXEC('CREATE PROCEDURE [dbo].[spDeleteMergeList]
       @ListID bigint
AS
BEGIN
DELETE FROM MergeList WHERE ListID = @ListID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetMergeLists]
AS
BEGIN
SELECT * FROM MergeList
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertMergeList]
       @MergeGUID varchar(50),
       @JobGUID varchar(50)
AS
BEGIN
INSERT INTO MergeList (MergeGUID, JobGUID)
VALUES (@MergeGUID, @JobGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateMergeList]
       @MergeGUID varchar(50),
       @JobGUID varchar(50),
       @ListID bigint
AS
BEGIN
UPDATE MergeList
SET MergeGUID = @MergeGUID,
    JobGUID = @JobGUID
WHERE ListID = @ListID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteMergedJobs]
       @MergeGUID varchar(50)
AS
BEGIN
DELETE FROM MergedJobs WHERE MergeGUID = @MergeGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetMergedJobs]
AS
BEGIN
SELECT * FROM MergedJobs
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertMergedJobs]
       @MergeName varchar(50),
       @MergeGUID varchar(50)
AS
BEGIN
INSERT INTO MergedJobs (MergeName, MergeGUID)
VALUES (@MergeName, @MergeGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateMergedJobs]
       @MergeName varchar(50),
       @MergeGUID varchar(50)
AS
BEGIN
UPDATE MergedJobs
SET MergeName = @MergeName
WHERE MergeGUID = @MergeGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteOutsideLayers]
       @OutsideLayerGUID varchar(50)
AS
BEGIN
DELETE FROM OutsideLayers WHERE OutsideLayerGUID = @OutsideLayerGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetOutsideLayers]
AS
BEGIN
SELECT * FROM OutsideLayers ORDER BY Priority
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertOutsideLayers]
       @LayerName varchar(50),
       @Priority int,
       @OutsideLayerGUID varchar(50)
AS
BEGIN
INSERT INTO OutsideLayers (LayerName, Priority, OutsideLayerGUID)
VALUES (@LayerName, @Priority, @OutsideLayerGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateOutsideLayers]
       @LayerName varchar(50),
       @Priority int,
       @OutsideLayerGUID varchar(50)
AS
BEGIN
UPDATE OutsideLayers
SET LayerName = @LayerName,
    Priority = @Priority
WHERE OutsideLayerGUID = @OutsideLayerGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeletePartRecord]
       @PartGUID varchar(50)
AS
BEGIN
DELETE FROM PartRecord WHERE PartGUID = @PartGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetPartRecords]
AS
BEGIN
SELECT * FROM PartRecord
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertPartRecord] 
       @PartGUID varchar(50), 
       @JobGUID varchar(50), 
       @PartName varchar(255), 
       @PartMaterial varchar(50), 
       @XDim varchar(50), 
       @YDim varchar(50), 
       @ZDim varchar(50), 
       @Qty varchar(50), 
       @Description varchar(100), 
       @IgnorePanel bit, 
       @Backside varchar(50), 
       @LabelInfo1 varchar(50), 
       @LabelInfo2 varchar(50), 
       @LabelInfo3 varchar(50), 
       @LabelInfo4 varchar(50), 
       @CabVisOrCbware varchar(2), 
       @ManualOrgin varchar(50), 
       @Expansion3 varchar(50), 
       @Expansion4 varchar(50), 
       @Expansion5 varchar(50), 
       @Expansion6 varchar(50), 
       @Expansion7 varchar(50), 
       @Expansion8 varchar(50), 
       @Expansion9 varchar(50), 
       @Expansion10 varchar(50), 
       @NumberOfVars bigint, 
       @PartType varchar(50), 
       @IsAssembly bit, 
       @AssemblyGUID varchar(50), 
       @DOITFilePrimary varchar(50), 
       @DOITFileSEcondary varchar(50), 
       @KnowDrawPrim varchar(50), 
       @KnowDrawSec varchar(50), 
       @PostPrim varchar(50), 
       @PostSec varchar(50), 
       @RotatePart bit, 
       @RotateAngle int, 
       @PassedPartName varchar(100), 
       @PartNum bigint, 
       @OrginX varchar(50), 
       @OrginY varchar(50), 
       @OrginZ varchar(50), 
       @UseSecKnow bit, 
       @UseSecPost bit, 
       @UseSecDOIT bit, 
       @InheritJobKnw bit, 
       @StartPointLong bit, 
       @InheritLabelData bit, 
       @CNCFileNameComponent varchar(100), 
       @InheritPrimDOIT bit, 
       @InheritPrimKnow bit, 
       @InheritPrimPost bit, 
       @InheritSecDOIT bit, 
       @InheritSecKnow bit, 
       @InheritSecPost bit, 
       @times datetime, 
       @ShapeDone bit, 
       @LabelInfo5 varchar(99), 
       @LabelInfo6 varchar(99), 
       @LabelInfo7 varchar(99), 
       @LabelInfo8 varchar(99), 
       @MaterialID bigint, 
       @NestPartRotation varchar(50), 
       @FillerQty bigint, 
       @OpenCartControlKey varchar(4), 
       @Mirror bit, 
       @MirrorType varchar(2) 
AS 
BEGIN 
INSERT INTO PartRecord (PartGUID, JobGUID, PartName, PartMaterial, XDim, YDim, ZDim, Qty, Description, IgnorePanel, Backside, LabelInfo1, LabelInfo2, LabelInfo3, LabelInfo4, CabVisOrCbware, ManualOrgin, Expansion3, Expansion4, Expansion5, Expansion6, Expansion7, Expansion8, Expansion9, Expansion10, NumberOfVars, PartType, IsAssembly, AssemblyGUID, DOITFilePrimary, DOITFileSEcondary, KnowDrawPrim, KnowDrawSec, PostPrim, PostSec, RotatePart, RotateAngle, PassedPartName, PartNum, OrginX, OrginY, OrginZ, UseSecKnow, UseSecPost, UseSecDOIT, InheritJobKnw, StartPointLong, InheritLabelData, CNCFileNameComponent, InheritPrimDOIT, InheritPrimKnow, InheritPrimPost, InheritSecDOIT, InheritSecKnow, InheritSecPost, times, ShapeDone, LabelInfo5, LabelInfo6, LabelInfo7, LabelInfo8, MaterialID, NestPartRotation, FillerQty, OpenCartControlKey, Mirror, MirrorType) 
VALUES (@PartGUID, @JobGUID, @PartName, @PartMaterial, @XDim, @YDim, @ZDim, @Qty, @Description, @IgnorePanel, @Backside, @LabelInfo1, @LabelInfo2, @LabelInfo3, @LabelInfo4, @CabVisOrCbware, @ManualOrgin, @Expansion3, @Expansion4, @Expansion5, @Expansion6, @Expansion7, @Expansion8, @Expansion9, @Expansion10, @NumberOfVars, @PartType, @IsAssembly, @AssemblyGUID, @DOITFilePrimary, @DOITFileSEcondary, @KnowDrawPrim, @KnowDrawSec, @PostPrim, @PostSec, @RotatePart, @RotateAngle, @PassedPartName, @PartNum, @OrginX, @OrginY, @OrginZ, @UseSecKnow, @UseSecPost, @UseSecDOIT, @InheritJobKnw, @StartPointLong, @InheritLabelData, @CNCFileNameComponent, @InheritPrimDOIT, @InheritPrimKnow, @InheritPrimPost, @InheritSecDOIT, @InheritSecKnow, @InheritSecPost, @times, @ShapeDone, @LabelInfo5, @LabelInfo6, @LabelInfo7, @LabelInfo8, @MaterialID, @NestPartRotation, @FillerQty, @OpenCartControlKey, @Mirror, @MirrorType) 
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdatePartRecord] 
       @PartGUID varchar(50), 
       @JobGUID varchar(50), 
       @PartName varchar(255), 
       @PartMaterial varchar(50), 
       @XDim varchar(50), 
       @YDim varchar(50), 
       @ZDim varchar(50), 
       @Qty varchar(50), 
       @Description varchar(100), 
       @IgnorePanel bit, 
       @Backside varchar(50), 
       @LabelInfo1 varchar(50), 
       @LabelInfo2 varchar(50), 
       @LabelInfo3 varchar(50), 
       @LabelInfo4 varchar(50), 
       @CabVisOrCbware varchar(2), 
       @ManualOrgin varchar(50), 
       @Expansion3 varchar(50), 
       @Expansion4 varchar(50), 
       @Expansion5 varchar(50), 
       @Expansion6 varchar(50), 
       @Expansion7 varchar(50), 
       @Expansion8 varchar(50), 
       @Expansion9 varchar(50), 
       @Expansion10 varchar(50), 
       @NumberOfVars bigint, 
       @PartType varchar(50), 
       @IsAssembly bit, 
       @AssemblyGUID varchar(50), 
       @DOITFilePrimary varchar(50), 
       @DOITFileSEcondary varchar(50), 
       @KnowDrawPrim varchar(50), 
       @KnowDrawSec varchar(50), 
       @PostPrim varchar(50), 
       @PostSec varchar(50), 
       @RotatePart bit, 
       @RotateAngle int, 
       @PassedPartName varchar(100), 
       @PartNum bigint, 
       @OrginX varchar(50), 
       @OrginY varchar(50), 
       @OrginZ varchar(50), 
       @UseSecKnow bit, 
       @UseSecPost bit, 
       @UseSecDOIT bit, 
       @InheritJobKnw bit, 
       @StartPointLong bit, 
       @InheritLabelData bit, 
       @CNCFileNameComponent varchar(100), 
       @InheritPrimDOIT bit, 
       @InheritPrimKnow bit, 
       @InheritPrimPost bit, 
       @InheritSecDOIT bit, 
       @InheritSecKnow bit, 
       @InheritSecPost bit, 
       @times datetime, 
       @ShapeDone bit, 
       @LabelInfo5 varchar(99), 
       @LabelInfo6 varchar(99), 
       @LabelInfo7 varchar(99), 
       @LabelInfo8 varchar(99), 
       @MaterialID bigint, 
       @NestPartRotation varchar(50), 
       @FillerQty bigint, 
       @OpenCartControlKey varchar(4), 
       @Mirror bit, 
       @MirrorType varchar(2) 
AS 
BEGIN 
UPDATE PartRecord 
SET 	JobGUID = @JobGUID, 
PartName = @PartName, 
PartMaterial = @PartMaterial, 
XDim = @XDim, 
YDim = @YDim, 
ZDim = @ZDim, 
Qty = @Qty, 
Description = @Description, 
IgnorePanel = @IgnorePanel, 
Backside = @Backside, 
LabelInfo1 = @LabelInfo1, 
LabelInfo2 = @LabelInfo2, 
LabelInfo3 = @LabelInfo3, 
LabelInfo4 = @LabelInfo4, 
CabVisOrCbware = @CabVisOrCbware, 
ManualOrgin = @ManualOrgin, 
Expansion3 = @Expansion3, 
Expansion4 = @Expansion4, 
Expansion5 = @Expansion5, 
Expansion6 = @Expansion6, 
Expansion7 = @Expansion7, 
Expansion8 = @Expansion8, 
Expansion9 = @Expansion9, 
Expansion10 = @Expansion10, 
NumberOfVars = @NumberOfVars, 
PartType = @PartType, 
IsAssembly = @IsAssembly, 
AssemblyGUID = @AssemblyGUID, 
DOITFilePrimary = @DOITFilePrimary, 
DOITFileSEcondary = @DOITFileSEcondary, 
KnowDrawPrim = @KnowDrawPrim, 
KnowDrawSec = @KnowDrawSec, 
PostPrim = @PostPrim, 
PostSec = @PostSec, 
RotatePart = @RotatePart, 
RotateAngle = @RotateAngle, 
PassedPartName = @PassedPartName, 
PartNum = @PartNum, 
OrginX = @OrginX, 
OrginY = @OrginY, 
OrginZ = @OrginZ, 
UseSecKnow = @UseSecKnow, 
UseSecPost = @UseSecPost, 
UseSecDOIT = @UseSecDOIT, 
InheritJobKnw = @InheritJobKnw, 
StartPointLong = @StartPointLong, 
InheritLabelData = @InheritLabelData, 
CNCFileNameComponent = @CNCFileNameComponent, 
InheritPrimDOIT = @InheritPrimDOIT, 
InheritPrimKnow = @InheritPrimKnow, 
InheritPrimPost = @InheritPrimPost, 
InheritSecDOIT = @InheritSecDOIT, 
InheritSecKnow = @InheritSecKnow, 
InheritSecPost = @InheritSecPost, 
times = @times, 
ShapeDone = @ShapeDone, 
LabelInfo5 = @LabelInfo5, 
LabelInfo6 = @LabelInfo6, 
LabelInfo7 = @LabelInfo7, 
LabelInfo8 = @LabelInfo8, 
MaterialID = @MaterialID, 
NestPartRotation = @NestPartRotation, 
FillerQty = @FillerQty, 
OpenCartControlKey = @OpenCartControlKey, 
Mirror = @Mirror, 
MirrorType = @MirrorType 
WHERE PartGUID = @PartGUID 
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteReservedWords]
       @ID bigint
AS
BEGIN
DELETE FROM ReservedWords WHERE ID = @ID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetReservedWords]
AS
BEGIN
SELECT * FROM ReservedWords
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertReservedWords]
       @Word varchar(50)
AS
BEGIN
INSERT INTO ReservedWords (Word)
VALUES (@Word)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateReservedWords]
       @Word varchar(50),
       @ID bigint
AS
BEGIN
UPDATE ReservedWords
SET Word = @Word
WHERE ID = @ID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteScrap]
       @ScrapId bigint
AS
BEGIN
DELETE FROM Scrap WHERE ScrapID = @ScrapId
END')
EXEC('CREATE PROCEDURE [dbo].[spGetScrap]
AS
BEGIN
SELECT * FROM Scrap
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertScrap] 
       @MaterialID bigint, 
       @YDim varchar(50), 
       @XDim varchar(50), 
       @Qty int, 
       @Priority int, 
       @Description varchar(50), 
       @MaterialCode varchar(50), 
       @StockType varchar(4), 
       @Cost varchar(10) 
AS 
BEGIN 
INSERT INTO Scrap (MaterialID, YDim, XDim, Qty, Priority, Description, MaterialCode, StockType, Cost) 
VALUES (@MaterialID, @YDim, @XDim, @Qty, @Priority, @Description, @MaterialCode, @StockType, @Cost) 
End')
EXEC('CREATE PROCEDURE [dbo].[spUpdateScrap] 
       @ScrapID bigint,  
		@MaterialID bigint, 
		@YDim varchar(50), 
		@XDim varchar(50), 
		@Qty int, 
		@Priority int, 
		@Description varchar(50), 
		@MaterialCode varchar(50), 
       @StockType varchar(4), 
       @Cost varchar(10) 
AS 
BEGIN 
UPDATE Scrap 
SET 	MaterialID = @MaterialID,  
   YDim = @YDim,  
   XDim = @XDim,  
   Qty = @Qty,  
   Priority = @Priority,  
   Description = @Description,  
   MaterialCode = @MaterialCode,  
   StockType = @StockType, 
   Cost = @Cost 
WHERE ScrapID = @ScrapID 
End')
EXEC('CREATE PROCEDURE [dbo].[spGetSystemDefaults]
AS
BEGIN
SELECT * FROM SystemDefaults
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateSystemDefaults]
       @KnwDwgDir varchar(254), 
       @DOITFileDir varchar(254), 
       @GCodeFileDir varchar(254), 
       @DefaultSCNDir varchar(254), 
       @DefaultDWGDir varchar(254), 
       @DefaultDXFDir varchar(254), 
       @OutsideNestLayers varchar(50), 
       @DOITLayers varchar(50), 
       @StartPointShiftLayers varchar(50), 
       @ZALNENIXPath varchar(254), 
       @ZALNENIXVersion varchar(50), 
       @ZALNENIXFullVersion varchar(50), 
       @DataBasePath varchar(254), 
       @LabelFile varchar(254), 
       @SmallArea varchar(50), 
       @IsOldFormat bit, 
       @ScrapManagement bit, 
       @WmfFile bit, 
       @RenameLayers bit, 
       @MeasurementSystem int, 
       @DefaultMaterial varchar(50), 
       @DefaultInQueue varchar(50), 
       @DefaultOutQueue varchar(50), 
       @DefaultStaticQueue varchar(50), 
       @DefaultQty int, 
       @NameSpace1 int, 
       @NameSpace2 int, 
       @NameSpace3 int, 
       @NameSpace4 int, 
       @NameSpace5 int, 
       @AxesIdentifier bit, 
       @UseDelimiter bit, 
       @DelimiterStandard int, 
       @DelimiterOther varchar(10), 
       @MatAttrib1 varchar(50), 
       @MatAttrib2 varchar(50), 
       @MatAttrib3 varchar(50), 
       @MatAttrib4 varchar(50), 
       @MatAttrib5 varchar(50), 
       @MatAttrib6 varchar(50), 
       @MatAttrib7 varchar(50), 
       @MatAttrib8 varchar(50), 
       @MatAttrib9 varchar(50), 
       @MatAttrib10 varchar(50), 
       @TurnOffThoughtBubbleHelp bit, 
       @ShapeDoneFolder varchar(254), 
       @ShapeDone bit, 
       @AutoNestPartsPath varchar(254), 
       @OutsideLayerPrefix bit, 
       @EnableTiaraSS bit, 
       @EnableMaterialHandling bit, 
       @EnableGCodeScanning bit, 
       @DefaultPrinter varchar(254), 
       @AutoPrintLimitCheckRpt bit, 
       @IncludeDynVars bit, 
       @MatDescCode bigint, 
       @WindowWidth bigint, 
       @WindowHeight bigint, 
       @lvJobsHeight bigint, 
       @dgPartsHeight bigint, 
       @SplitContainerDistance bigint, 
       @PAGMaterials bigint, 
       @ContinuousJobId bit, 
       @SubfolderCodeSingleDWGs bit, 
       @SubfolderLabels bit, 
       @SubfolderNestedDWGS bit, 
       @SubfolderReports bit, 
       @DefaultImpWizard varchar(50), 
       @ShowPartProperties bit,  
       @TouchNPrintLabel varchar(100) 
AS 
BEGIN 
	UPDATE SystemDefaults 
	SET 	KnwDwgDir =        @KnwDwgDir, 
	DOITFileDir =        @DOITFileDir, 
	GCodeFileDir =        @GCodeFileDir, 
	DefaultSCNDir =        @DefaultSCNDir, 
	DefaultDWGDir =        @DefaultDWGDir, 
	DefaultDXFDir =        @DefaultDXFDir, 
	OutsideNestLayers =        @OutsideNestLayers, 
	DOITLayers =        @DOITLayers, 
	StartPointShiftLayers =        @StartPointShiftLayers, 
	ZALNENIXPath =        @ZALNENIXPath, 
	ZALNENIXVersion =        @ZALNENIXVersion, 
	ZALNENIXFullVersion =        @ZALNENIXFullVersion, 
	DataBasePath =        @DataBasePath, 
	LabelFile =        @LabelFile, 
	SmallArea =        @SmallArea, 
	IsOldFormat =        @IsOldFormat, 
	ScrapManagement =        @ScrapManagement, 
	WmfFile =        @WmfFile, 
	RenameLayers =        @RenameLayers, 
	MeasurementSystem =        @MeasurementSystem, 
	DefaultMaterial =        @DefaultMaterial, 
	DefaultInQueue =        @DefaultInQueue, 
	DefaultOutQueue =        @DefaultOutQueue, 
	DefaultStaticQueue =        @DefaultStaticQueue, 
	DefaultQty =        @DefaultQty, 
	NameSpace1 =        @NameSpace1, 
	NameSpace2 =        @NameSpace2, 
	NameSpace3 =        @NameSpace3, 
	NameSpace4 =        @NameSpace4, 
	NameSpace5 =        @NameSpace5, 
	AxesIdentifier =        @AxesIdentifier, 
	UseDelimiter =        @UseDelimiter, 
	DelimiterStandard =        @DelimiterStandard, 
	DelimiterOther =        @DelimiterOther, 
	MatAttrib1 =        @MatAttrib1, 
	MatAttrib2 =        @MatAttrib2, 
	MatAttrib3 =        @MatAttrib3, 
	MatAttrib4 =        @MatAttrib4, 
	MatAttrib5 =        @MatAttrib5, 
	MatAttrib6 =        @MatAttrib6, 
	MatAttrib7 =        @MatAttrib7, 
	MatAttrib8 =        @MatAttrib8, 
	MatAttrib9 =         @MatAttrib9, 
	MatAttrib10 =        @MatAttrib10, 
	TurnOffThoughtBubbleHelp =        @TurnOffThoughtBubbleHelp, 
	ShapeDoneFolder =        @ShapeDoneFolder, 
	ShapeDone =        @ShapeDone, 
	AutoNestPartsPath =        @AutoNestPartsPath, 
	OutsideLayerPrefix =        @OutsideLayerPrefix, 
	EnableTiaraSS =        @EnableTiaraSS, 
	EnableMaterialHandling =        @EnableMaterialHandling, 
	EnableGCodeScanning =        @EnableGCodeScanning, 
	DefaultPrinter =        @DefaultPrinter, 
	AutoPrintLimitCheckRpt =        @AutoPrintLimitCheckRpt, 
	IncludeDynVars =        @IncludeDynVars, 
	MatDescCode =        @MatDescCode, 
	WindowWidth =        @WindowWidth, 
	WindowHeight =        @WindowHeight, 
	lvJobsHeight =        @lvJobsHeight, 
	dgPartsHeight =        @dgPartsHeight, 
	SplitContainerDistance =        @SplitContainerDistance, 
	PAGMaterials =        @PAGMaterials, 
	ContinuousJobId =        @ContinuousJobId, 
	SubfolderCodeSingleDWGs =        @SubfolderCodeSingleDWGs, 
	SubfolderLabels =        @SubfolderLabels, 
	SubfolderNestedDWGS =        @SubfolderNestedDWGS, 
	SubfolderReports =        @SubfolderReports, 
	DefaultImpWizard =        @DefaultImpWizard, 
	ShowPartProperties =        @ShowPartProperties, 
   TouchNPrintLabel =      @TouchNPrintLabel 
	END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteTagVars]
       @TaggedVarGUID varchar(50)
AS
BEGIN
DELETE FROM TagVars WHERE TaggedVarGUID = @TaggedVarGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetTagVars]
AS
BEGIN
SELECT * FROM TagVars ORDER BY SortID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetTagVars_PerJob]
       @JobGUID varchar(50)
AS
BEGIN
SELECT B.* FROM PartRecord A JOIN TagVars B ON A.PartGUID = B.PartGUID WHERE A.JobGUID = @JobGUID ORDER BY B.SortID
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertTagVars]
       @PartGUID varchar(50),
       @VarName varchar(200),
       @VarValue varchar(200),
       @VarFormula varchar(200),
       @TaggedVarGUID varchar(50)
AS
BEGIN
INSERT INTO TagVars (PartGUID, VarName, VarValue, VarFormula, TaggedVarGUID)
VALUES (@PartGUID, @VarName, @VarValue, @VarFormula, @TaggedVarGUID)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateTagVars]
       @PartGUID varchar(50),
       @VarName varchar(200),
       @VarValue varchar(200),
       @VarFormula varchar(200),
       @TaggedVarGUID varchar(50)
AS
BEGIN
UPDATE TagVars
SET PartGUID = @PartGUID,
    VarName = @VarName,
    VarValue = @VarValue,
    VarFormula = @VarFormula
WHERE TaggedVarGUID = @TaggedVarGUID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteUserButtons]
       @ButtonsID bigint
AS
BEGIN
DELETE FROM UserButtons WHERE ButtonsID = @ButtonsID
END')
EXEC('CREATE PROCEDURE [dbo].[spGetUserButtons]
AS
BEGIN
SELECT * FROM UserButtons
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertUserButtons]
       @Path varchar(100),
       @Description varchar(20)
AS
BEGIN
INSERT INTO UserButtons (Path, Description)
VALUES (@Path, @Description)
END')
EXEC('CREATE PROCEDURE [dbo].[spUpdateUserButtons]
       @Path varchar(100),
       @Description varchar(20),
       @ButtonsID bigint
AS
BEGIN
UPDATE UserButtons
SET Path = @Path,
    Description = @Description
WHERE ButtonsID = @ButtonsID
END')
EXEC('CREATE PROCEDURE [dbo].[spDeleteWizFormat]
       @FormatId bigint
AS
BEGIN
DELETE FROM WizFormat WHERE FormatID = @FormatId
END')
EXEC('CREATE PROCEDURE [dbo].[spGetWizFormats]
AS
BEGIN
SELECT * FROM WizFormat
END')
EXEC('CREATE PROCEDURE [dbo].[spInsertWizFormat] 
       @FormatName varchar(50), 
       @FormatSpec varchar(MAX), 
       @MaterialFormat bit 
AS 
BEGIN 
INSERT INTO WizFormat (FormatName, FormatSpec, MaterialFormat) 
VALUES (@FormatName, @FormatSpec, @MaterialFormat) 
End')
EXEC('CREATE PROCEDURE [dbo].[spUpdateWizFormat] 
       @FormatID BigInt, 
       @FormatName varchar(50), 
       @FormatSpec varchar(MAX), 
       @MaterialFormat bit 
AS 
BEGIN 
Update WizFormat 
SET 	FormatName = @FormatName, FormatSpec = @FormatSpec, MaterialFormat=@MaterialFormat 
WHERE FormatID = @FormatID 
End')
END
