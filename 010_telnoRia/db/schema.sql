-- Schema of the telnoRia database (CurrentDatabase) on MariaDB: the tables of the model and the
-- procedures the jobs call, in their plainest working form. Loaded by db/start-db.sh.
-- Every value comes in as a procedure parameter (p_<Name>); procedures are called positionally
-- in the order of the model (src/Data Model/Model1.ssdl).

CREATE TABLE IF NOT EXISTS `AuditTrail` (
  `AuditTrailID` INT NOT NULL AUTO_INCREMENT,
  `AuditText` LONGTEXT NULL,
  `AuditDate` DATETIME(3) NULL,
  PRIMARY KEY (`AuditTrailID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `BatchedJob` (
  `BatchGUID` VARCHAR(64) NOT NULL,
  `BatchName` LONGTEXT NULL,
  PRIMARY KEY (`BatchGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `BatchList` (
  `BatchID` BIGINT NOT NULL AUTO_INCREMENT,
  `BatchGUID` LONGTEXT NULL,
  `JobGUID` LONGTEXT NULL,
  PRIMARY KEY (`BatchID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `DefaultDynVar` (
  `ID` BIGINT NOT NULL AUTO_INCREMENT,
  `DynGUID` LONGTEXT NULL,
  `JobGUID` LONGTEXT NULL,
  `DynVarName` LONGTEXT NULL,
  `VarValue` LONGTEXT NULL,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `DynVar` (
  `DynGUID` VARCHAR(64) NOT NULL,
  `JobGUID` LONGTEXT NULL,
  `DynVarName` LONGTEXT NULL,
  `VarValue` LONGTEXT NULL,
  `SortID` BIGINT NOT NULL DEFAULT 0,
  PRIMARY KEY (`DynGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `ExcLayer` (
  `ExcLayerGUID` VARCHAR(64) NOT NULL,
  `LayerName` LONGTEXT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  PRIMARY KEY (`ExcLayerGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `FolderStructure` (
  `FolderGUID` VARCHAR(64) NOT NULL,
  `FolderName` LONGTEXT NULL,
  `FolderDesc` LONGTEXT NULL,
  `CreateDate` DATETIME(3) NULL,
  `SubordinateTo` LONGTEXT NULL,
  `Level` BIGINT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  PRIMARY KEY (`FolderGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `IncLayer` (
  `IncLayerGUID` VARCHAR(64) NOT NULL,
  `LayerName` LONGTEXT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  PRIMARY KEY (`IncLayerGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `JobDefault` (
  `JobID` BIGINT NOT NULL AUTO_INCREMENT,
  `JobName` LONGTEXT NULL,
  `PrimaryDrawing` LONGTEXT NULL,
  `PrimaryPost` LONGTEXT NULL,
  `SecondaryDrawing` LONGTEXT NULL,
  `SecondaryPost` LONGTEXT NULL,
  `DOITFile` LONGTEXT NULL,
  `PrintNest` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintSingleParts` TINYINT(1) NOT NULL DEFAULT 0,
  `PartNameRecNum` TINYINT(1) NOT NULL DEFAULT 0,
  `MeasurementSystem` INT NULL,
  `NCCodeExtension` LONGTEXT NULL,
  `PrimaryDrawingScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `SecondaryDrawingScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultMaterial` LONGTEXT NULL,
  `DefaultQty` BIGINT NULL,
  `NameSpace1` BIGINT NULL,
  `NameSpace2` BIGINT NULL,
  `NameSpace3` BIGINT NULL,
  `NameSpace4` BIGINT NULL,
  `NameSpace5` BIGINT NULL,
  `JobGUID` LONGTEXT NULL,
  `DXFLaser` TINYINT(1) NOT NULL DEFAULT 0,
  `DontInventoryScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `SaveNest` TINYINT(1) NOT NULL DEFAULT 0,
  `SaveAnestParts` TINYINT(1) NOT NULL DEFAULT 0,
  `Delimiter2` LONGTEXT NULL,
  `Delimiter3` LONGTEXT NULL,
  `Delimiter4` LONGTEXT NULL,
  `Delimiter5` LONGTEXT NULL,
  `LabelInfo1` LONGTEXT NULL,
  `LabelInfo2` LONGTEXT NULL,
  `LabelInfo3` LONGTEXT NULL,
  `LabelInfo4` LONGTEXT NULL,
  `CNCNameSpace1` BIGINT NULL,
  `CNCNameSpace2` BIGINT NULL,
  `CNCNameSpace3` BIGINT NULL,
  `CNCNameSpace4` BIGINT NULL,
  `CNCNameSpace5` BIGINT NULL,
  `JobDescription` LONGTEXT NULL,
  `SPCNCNameSpace1` BIGINT NULL,
  `SPCNCNameSpace2` BIGINT NULL,
  `SPCNCNameSpace3` BIGINT NULL,
  `SPCNCNameSpace4` BIGINT NULL,
  `SPCNCNameSpace5` BIGINT NULL,
  `UsePrimaryKnowDrawing` TINYINT(1) NOT NULL DEFAULT 0,
  `UsePrimaryPost` TINYINT(1) NOT NULL DEFAULT 0,
  `Template` TINYINT(1) NOT NULL DEFAULT 0,
  `SaveGeometry` TINYINT(1) NOT NULL DEFAULT 0,
  `RepeatedLayout` TINYINT(1) NOT NULL DEFAULT 0,
  `QtyPrintLabel` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintSingleBarCode` TINYINT(1) NOT NULL DEFAULT 0,
  `UseAnestDefaults` TINYINT(1) NOT NULL DEFAULT 0,
  `SecondShiftName` LONGTEXT NULL,
  `PackingDirection` BIGINT NULL,
  `NestingStart` LONGTEXT NULL,
  `LabelParts` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelRepParts` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelTextSize` LONGTEXT NULL,
  `SummaryReport` TINYINT(1) NOT NULL DEFAULT 0,
  `SummaryTextSize` LONGTEXT NULL,
  `Accuracy` BIGINT NULL,
  `FileFormat` LONGTEXT NULL,
  `ShapeDone` TINYINT(1) NOT NULL DEFAULT 0,
  `SheetOrgin` BIGINT NULL,
  `PartShapeDone` TINYINT(1) NOT NULL DEFAULT 0,
  `SheetNumberPersist` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintJobReports` TINYINT(1) NOT NULL DEFAULT 0,
  `StartPointLong` TINYINT(1) NOT NULL DEFAULT 0,
  `Bridge` TINYINT(1) NOT NULL DEFAULT 0,
  `BridgeWidth` DECIMAL(18,4) NULL,
  `MinCornerOffset` DECIMAL(18,4) NULL,
  `MinAngle` DECIMAL(18,4) NULL,
  `MinBridgePerPart` BIGINT NULL,
  `CodeAsSinglePart` TINYINT(1) NOT NULL DEFAULT 0,
  `NestPart` TINYINT(1) NOT NULL DEFAULT 0,
  `CommonLine` TINYINT(1) NOT NULL DEFAULT 0,
  `NestAndCodeSinglePart` TINYINT(1) NOT NULL DEFAULT 0,
  `RenameLayers` TINYINT(1) NOT NULL DEFAULT 0,
  `SmallArea` DECIMAL(18,4) NULL,
  `SequenceSort` BIGINT NULL,
  `CreateSummaryReport` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultFillerQty` BIGINT NULL,
  `IsIrregularPart` TINYINT(1) NOT NULL DEFAULT 0,
  `HasBacksidePart` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelInfo5` LONGTEXT NULL,
  `LabelInfo6` LONGTEXT NULL,
  `LabelInfo7` LONGTEXT NULL,
  `LabelInfo8` LONGTEXT NULL,
  `AssemblyUseMasterSettings` TINYINT(1) NOT NULL DEFAULT 0,
  `NestHorzSpacing` LONGTEXT NULL,
  `NestVertSpacing` LONGTEXT NULL,
  `NestLayoutsPerRow` LONGTEXT NULL,
  `NestSummaryLocation` LONGTEXT NULL,
  `NestSummaryLength` LONGTEXT NULL,
  `OpenCartControlCBOKey` LONGTEXT NULL,
  `BacksideNesting` TINYINT(1) NOT NULL DEFAULT 0,
  `AssemblyLabelsInheritSetting` BIGINT NULL,
  `DisplayPoint` INT NULL,
  `IsTextDisplayLongEdge` TINYINT(1) NOT NULL DEFAULT 0,
  `IsTextDisplayPartRotation` TINYINT(1) NOT NULL DEFAULT 0,
  `IsTextDisplayReduceScale` TINYINT(1) NOT NULL DEFAULT 0,
  `ToleranceAngle` DECIMAL(18,4) NULL,
  `LengthScaleFactor` DECIMAL(18,4) NULL,
  `WidthScaleFactor` DECIMAL(18,4) NULL,
  `AutoScaleFactor` DECIMAL(18,4) NULL,
  `HorizontalOnly` TINYINT(1) NOT NULL DEFAULT 0,
  `ClusterName` LONGTEXT NULL,
  `ClusterLocationPoint` LONGTEXT NULL,
  `ClusterNormalVector` LONGTEXT NULL,
  `ClusterRotation` LONGTEXT NULL,
  `ClusterExpansion1` LONGTEXT NULL,
  `ClusterExpansion2` LONGTEXT NULL,
  `ClusterParts` BIGINT NOT NULL DEFAULT 0,
  `TNPOutputConfig` LONGTEXT NULL,
  `PartMultiplier` INT NULL,
  `IsPartMultiplierEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `SPCSmallPartZone` BIGINT NULL,
  `SPCPercentExtension` DECIMAL(18,4) NULL,
  `AccNDec` INT NULL,
  `BridgeOverride` LONGTEXT NULL,
  `ClusterBridge` DECIMAL(18,4) NULL,
  `ForceSquare` INT NULL,
  `FlattenSpline` INT NULL,
  `NestHeaderTextHeight` DECIMAL(18,4) NULL,
  `PrintNestPDF` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintSinglePDF` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintMaterialUsagePDF` TINYINT(1) NOT NULL DEFAULT 0,
  `CombinePDFs` INT NULL,
  `PinTrimAmount` LONGTEXT NULL,
  `PIPEnabled` INT NULL,
  `PIPArea` DECIMAL(18,4) NULL,
  `PIPLayer` LONGTEXT NULL,
  `PIPXMin` DECIMAL(18,4) NULL,
  `PIPYMin` DECIMAL(18,4) NULL,
  `PlotDirection` INT NULL,
  `GeometryScale` DECIMAL(18,4) NULL,
  `SinglePrefix` LONGTEXT NULL,
  `SingleSuffix` LONGTEXT NULL,
  `SmallDimension` DECIMAL(18,4) NULL,
  `StartPointOverride` LONGTEXT NULL,
  `SingleEdgeAllowance` INT NULL,
  `SingleSummaryReport` TINYINT(1) NOT NULL DEFAULT 0,
  `PIPNoCutLayer` LONGTEXT NULL,
  `EnableCutterBridge` TINYINT(1) NOT NULL DEFAULT 0,
  `SmallPartEdgeOffset` DECIMAL(18,4) NULL,
  `StaydownPIPBridging` INT NULL,
  `SMXArea` DECIMAL(18,4) NULL,
  `SMXDimension` DECIMAL(18,4) NULL,
  `FillerPackingControl` TINYINT(1) NOT NULL DEFAULT 0,
  `SKMinimumX` DECIMAL(18,4) NULL,
  `SKMinimumY` DECIMAL(18,4) NULL,
  `SKCutoffControl` TINYINT(1) NOT NULL DEFAULT 0,
  `PinTrimAmountX` LONGTEXT NULL,
  `EnableMaterialTypeStacking` TINYINT(1) NOT NULL DEFAULT 0,
  `BridgeRadius` DECIMAL(18,4) NULL,
  `ISMLArea` DECIMAL(18,4) NULL,
  `ISMLDimension` DECIMAL(18,4) NULL,
  `ISMXArea` DECIMAL(18,4) NULL,
  `ISMXDimension` DECIMAL(18,4) NULL,
  `RenameInsideLayers` TINYINT(1) NULL,
  `LabelInfo9` LONGTEXT NULL,
  `LabelInfo10` LONGTEXT NULL,
  `LabelInfo11` LONGTEXT NULL,
  `LabelInfo12` LONGTEXT NULL,
  `LabelInfo13` LONGTEXT NULL,
  `LabelInfo14` LONGTEXT NULL,
  `LabelInfo15` LONGTEXT NULL,
  `LabelInfo16` LONGTEXT NULL,
  `CreateFMAFile` TINYINT(1) NULL,
  `NestMode` INT NULL,
  `StockDisplayFilter` INT NULL,
  `EnableNestingTaskSummary` TINYINT(1) NULL,
  PRIMARY KEY (`JobID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `JobRecord` (
  `CNCNameSpace3` BIGINT NULL,
  `CNCNameSpace4` BIGINT NULL,
  `CNCNameSpace5` BIGINT NULL,
  `JobDescription` LONGTEXT NULL,
  `SPCNCNameSpace1` BIGINT NULL,
  `SPCNCNameSpace2` BIGINT NULL,
  `SPCNCNameSpace3` BIGINT NULL,
  `SPCNCNameSpace4` BIGINT NULL,
  `SPCNCNameSpace5` BIGINT NULL,
  `UsePrimaryKnowDrawing` TINYINT(1) NOT NULL DEFAULT 0,
  `UsePrimaryPost` TINYINT(1) NOT NULL DEFAULT 0,
  `Template` TINYINT(1) NOT NULL DEFAULT 0,
  `SaveGeometry` TINYINT(1) NOT NULL DEFAULT 0,
  `RepeatedLayout` TINYINT(1) NOT NULL DEFAULT 0,
  `QtyPrintLabel` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintSingleBarCode` TINYINT(1) NOT NULL DEFAULT 0,
  `UseAnestDefaults` TINYINT(1) NOT NULL DEFAULT 0,
  `SecondShiftName` LONGTEXT NULL,
  `PackingDirection` BIGINT NULL,
  `NestingStart` LONGTEXT NULL,
  `LabelParts` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelRepParts` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelTextSize` LONGTEXT NULL,
  `SummaryReport` TINYINT(1) NOT NULL DEFAULT 0,
  `SummaryTextSize` LONGTEXT NULL,
  `Accuracy` BIGINT NULL,
  `FileFormat` LONGTEXT NULL,
  `ShapeDone` TINYINT(1) NOT NULL DEFAULT 0,
  `SheetOrgin` BIGINT NULL,
  `PartShapeDone` TINYINT(1) NOT NULL DEFAULT 0,
  `SheetNumberPersist` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintJobReports` TINYINT(1) NOT NULL DEFAULT 0,
  `StartPointLong` TINYINT(1) NOT NULL DEFAULT 0,
  `Bridge` TINYINT(1) NOT NULL DEFAULT 0,
  `BridgeWidth` DECIMAL(18,4) NULL,
  `MinCornerOffset` DECIMAL(18,4) NULL,
  `MinAngle` DECIMAL(18,4) NULL,
  `MinBridgePerPart` BIGINT NULL,
  `CodeAsSinglePart` TINYINT(1) NOT NULL DEFAULT 0,
  `NestPart` TINYINT(1) NOT NULL DEFAULT 0,
  `CommonLine` TINYINT(1) NOT NULL DEFAULT 0,
  `NestAndCodeSinglePart` TINYINT(1) NOT NULL DEFAULT 0,
  `RenameLayers` TINYINT(1) NOT NULL DEFAULT 0,
  `SmallArea` DECIMAL(18,4) NULL,
  `SequenceSort` BIGINT NULL,
  `CreateSummaryReport` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultFillerQty` BIGINT NULL,
  `IsIrregularPart` TINYINT(1) NOT NULL DEFAULT 0,
  `HasBacksidePart` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelInfo5` LONGTEXT NULL,
  `LabelInfo6` LONGTEXT NULL,
  `LabelInfo7` LONGTEXT NULL,
  `LabelInfo8` LONGTEXT NULL,
  `AssemblyUseMasterSettings` TINYINT(1) NOT NULL DEFAULT 0,
  `NestHorzSpacing` LONGTEXT NULL,
  `NestVertSpacing` LONGTEXT NULL,
  `NestLayoutsPerRow` LONGTEXT NULL,
  `NestSummaryLocation` LONGTEXT NULL,
  `NestSummaryLength` LONGTEXT NULL,
  `OpenCartControlCBOKey` LONGTEXT NULL,
  `BacksideNesting` TINYINT(1) NOT NULL DEFAULT 0,
  `AssemblyLabelsInheritSetting` BIGINT NULL,
  `IsPartMultiplierEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `PartMultiplier` INT NULL,
  `DisplayPoint` INT NULL,
  `IsTextDisplayLongEdge` TINYINT(1) NOT NULL DEFAULT 0,
  `IsTextDisplayPartRotation` TINYINT(1) NOT NULL DEFAULT 0,
  `IsTextDisplayReduceScale` TINYINT(1) NOT NULL DEFAULT 0,
  `ToleranceAngle` DECIMAL(18,4) NULL,
  `LengthScaleFactor` DECIMAL(18,4) NULL,
  `WidthScaleFactor` DECIMAL(18,4) NULL,
  `AutoScaleFactor` DECIMAL(18,4) NULL,
  `HorizontalOnly` TINYINT(1) NOT NULL DEFAULT 0,
  `ClusterName` LONGTEXT NULL,
  `ClusterLocationPoint` LONGTEXT NULL,
  `ClusterNormalVector` LONGTEXT NULL,
  `ClusterRotation` LONGTEXT NULL,
  `ClusterExpansion1` LONGTEXT NULL,
  `ClusterExpansion2` LONGTEXT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  `ClusterParts` BIGINT NULL,
  `TNPOutputConfig` LONGTEXT NULL,
  `SPCSmallPartZone` BIGINT NULL,
  `SPCPercentExtension` DECIMAL(18,4) NULL,
  `AccNDec` INT NULL,
  `BridgeOverride` LONGTEXT NULL,
  `ClusterBridge` DECIMAL(18,4) NULL,
  `ForceSquare` INT NULL,
  `FlattenSpline` INT NULL,
  `NestHeaderTextHeight` DECIMAL(18,4) NULL,
  `PrintNestPDF` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintSinglePDF` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintMaterialUsagePDF` TINYINT(1) NOT NULL DEFAULT 0,
  `CombinePDFs` INT NULL,
  `PinTrimAmount` LONGTEXT NULL,
  `PIPEnabled` INT NULL,
  `PIPArea` DECIMAL(18,4) NULL,
  `PIPLayer` LONGTEXT NULL,
  `PIPXMin` DECIMAL(18,4) NULL,
  `PIPYMin` DECIMAL(18,4) NULL,
  `PlotDirection` INT NULL,
  `GeometryScale` DECIMAL(18,4) NULL,
  `SinglePrefix` LONGTEXT NULL,
  `SingleSuffix` LONGTEXT NULL,
  `SmallDimension` DECIMAL(18,4) NULL,
  `StartPointOverride` LONGTEXT NULL,
  `SingleEdgeAllowance` INT NULL,
  `SingleSummaryReport` TINYINT(1) NOT NULL DEFAULT 0,
  `PIPNoCutLayer` LONGTEXT NULL,
  `EnableCutterBridge` TINYINT(1) NOT NULL DEFAULT 0,
  `SmallPartEdgeOffset` DECIMAL(18,4) NULL,
  `StaydownPIPBridging` INT NULL,
  `SMXArea` DECIMAL(18,4) NULL,
  `SMXDimension` DECIMAL(18,4) NULL,
  `FillerPackingControl` TINYINT(1) NOT NULL DEFAULT 0,
  `SKMinimumX` DECIMAL(18,4) NULL,
  `SKMinimumY` DECIMAL(18,4) NULL,
  `SKCutoffControl` TINYINT(1) NOT NULL DEFAULT 0,
  `PinTrimAmountX` LONGTEXT NULL,
  `EnableMaterialTypeStacking` TINYINT(1) NOT NULL DEFAULT 0,
  `BridgeRadius` DECIMAL(18,4) NULL,
  `ISMLArea` DECIMAL(18,4) NULL,
  `ISMLDimension` DECIMAL(18,4) NULL,
  `ISMXArea` DECIMAL(18,4) NULL,
  `ISMXDimension` DECIMAL(18,4) NULL,
  `RenameInsideLayers` TINYINT(1) NULL,
  `LabelInfo9` LONGTEXT NULL,
  `LabelInfo10` LONGTEXT NULL,
  `LabelInfo11` LONGTEXT NULL,
  `LabelInfo12` LONGTEXT NULL,
  `LabelInfo13` LONGTEXT NULL,
  `LabelInfo14` LONGTEXT NULL,
  `LabelInfo15` LONGTEXT NULL,
  `LabelInfo16` LONGTEXT NULL,
  `CreateFMAFile` TINYINT(1) NULL,
  `NestMode` INT NULL,
  `StockDisplayFilter` INT NULL,
  `EnableNestingTaskSummary` TINYINT(1) NULL,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `AbandonChanges` TINYINT(1) NOT NULL DEFAULT 0,
  `JobGUID` VARCHAR(64) NOT NULL,
  `FolderGUID` LONGTEXT NULL,
  `JobName` LONGTEXT NULL,
  `RowHeader` LONGTEXT NULL,
  `Mac2CodeVersion` LONGTEXT NULL,
  `NumOfDynamicVars` BIGINT NULL,
  `PrimaryDrawing` LONGTEXT NULL,
  `PrimaryPost` LONGTEXT NULL,
  `SecondaryDrawing` LONGTEXT NULL,
  `SecondaryPost` LONGTEXT NULL,
  `DOITFile` LONGTEXT NULL,
  `empty` LONGTEXT NULL,
  `PrintNest` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintSingleParts` TINYINT(1) NOT NULL DEFAULT 0,
  `PartNameRecNum` TINYINT(1) NOT NULL DEFAULT 0,
  `MeasurementSystem` INT NULL,
  `NCCodeExtension` LONGTEXT NULL,
  `PrimaryDrawingScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `SecondaryDrawingScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultACADPrinter` LONGTEXT NULL,
  `DefaultMaterial` LONGTEXT NULL,
  `DateCreated` DATETIME(3) NULL,
  `DateUpdated` DATETIME(3) NULL,
  `DefaultQty` BIGINT NULL,
  `NameSpace1` BIGINT NULL,
  `NameSpace2` BIGINT NULL,
  `NameSpace3` BIGINT NULL,
  `NameSpace4` BIGINT NULL,
  `NameSpace5` BIGINT NULL,
  `Imported` TINYINT(1) NOT NULL DEFAULT 0,
  `DXFLaser` TINYINT(1) NOT NULL DEFAULT 0,
  `DontInventoryScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `SaveNest` TINYINT(1) NOT NULL DEFAULT 0,
  `SaveAnestParts` TINYINT(1) NOT NULL DEFAULT 0,
  `Delimiter2` LONGTEXT NULL,
  `Delimiter3` LONGTEXT NULL,
  `Delimiter4` LONGTEXT NULL,
  `Delimiter5` LONGTEXT NULL,
  `LabelInfo1` LONGTEXT NULL,
  `LabelInfo2` LONGTEXT NULL,
  `LabelInfo3` LONGTEXT NULL,
  `LabelInfo4` LONGTEXT NULL,
  `CNCNameSpace1` BIGINT NULL,
  `CNCNameSpace2` BIGINT NULL,
  PRIMARY KEY (`JobGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `LabelCaption` (
  `id` BIGINT NOT NULL AUTO_INCREMENT,
  `PartName` LONGTEXT NULL,
  `PartMaterial` LONGTEXT NULL,
  `Quantity` LONGTEXT NULL,
  `XDIM` LONGTEXT NULL,
  `YDIM` LONGTEXT NULL,
  `ZDIM` LONGTEXT NULL,
  `PartDesc` LONGTEXT NULL,
  `JobInfo1` LONGTEXT NULL,
  `JobInfo2` LONGTEXT NULL,
  `JobInfo3` LONGTEXT NULL,
  `JobInfo4` LONGTEXT NULL,
  `JobInfo5` LONGTEXT NULL,
  `JobInfo6` LONGTEXT NULL,
  `JobInfo7` LONGTEXT NULL,
  `JobInfo8` LONGTEXT NULL,
  `JobInfo9` LONGTEXT NULL,
  `JobInfo10` LONGTEXT NULL,
  `JobInfo11` LONGTEXT NULL,
  `JobInfo12` LONGTEXT NULL,
  `JobInfo13` LONGTEXT NULL,
  `JobInfo14` LONGTEXT NULL,
  `JobInfo15` LONGTEXT NULL,
  `JobInfo16` LONGTEXT NULL,
  PRIMARY KEY (`id`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Label` (
  `LabelGUID` VARCHAR(64) NOT NULL,
  `JobGUID` LONGTEXT NULL,
  `LabelField1` LONGTEXT NULL,
  `LabelField2` LONGTEXT NULL,
  `LabelField3` LONGTEXT NULL,
  `LabelField4` LONGTEXT NULL,
  `LabelField5` LONGTEXT NULL,
  `LabelField6` LONGTEXT NULL,
  `LabelField7` LONGTEXT NULL,
  `LabelField8` LONGTEXT NULL,
  `LabelField9` LONGTEXT NULL,
  `LabelField10` LONGTEXT NULL,
  PRIMARY KEY (`LabelGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `LimitCheckerResult` (
  `LimitGUID` VARCHAR(64) NOT NULL,
  `CodeFile` LONGTEXT NULL,
  `LineNum` LONGTEXT NULL,
  `Axis` LONGTEXT NULL,
  `EffectiveValue` LONGTEXT NULL,
  `LowerLimit` LONGTEXT NULL,
  `UpperLimit` LONGTEXT NULL,
  PRIMARY KEY (`LimitGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `LogEntry` (
  `LogGUID` VARCHAR(64) NOT NULL,
  `JobGUID` LONGTEXT NULL,
  `LogType` INT NULL,
  `LogDate` DATETIME(3) NULL,
  `LogText` LONGTEXT NULL,
  PRIMARY KEY (`LogGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `MatCrossRef` (
  `CrossRefID` BIGINT NOT NULL AUTO_INCREMENT,
  `MaterialID` BIGINT NULL,
  `PostFile` LONGTEXT NULL,
  `KnowDrawing` LONGTEXT NULL,
  `MatDesc` LONGTEXT NULL,
  PRIMARY KEY (`CrossRefID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Material` (
  `MaterialID` BIGINT NOT NULL AUTO_INCREMENT,
  `MatDesc` LONGTEXT NULL,
  `MatCode` LONGTEXT NULL,
  `Thickness` LONGTEXT NULL,
  `MinDropOff` LONGTEXT NULL,
  `YDim` LONGTEXT NULL,
  `XDim` LONGTEXT NULL,
  `BridgeWidth` LONGTEXT NULL,
  `EdgeAllowance` LONGTEXT NULL,
  `Rotation` LONGTEXT NULL,
  `Attribute1` LONGTEXT NULL,
  `Attribute2` LONGTEXT NULL,
  `Attribute3` LONGTEXT NULL,
  `Attribute4` LONGTEXT NULL,
  `Attribute5` LONGTEXT NULL,
  `DisableScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `MaterialHandlingCode` LONGTEXT NULL,
  `Deleted` TINYINT(1) NOT NULL DEFAULT 0,
  `LEdgeAllowance` LONGTEXT NULL,
  `REdgeAllowance` LONGTEXT NULL,
  `TEdgeAllowance` LONGTEXT NULL,
  `BEdgeAllowance` LONGTEXT NULL,
  `CutScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `UseScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `InventoryScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `ScrapCutDistFromPart` LONGTEXT NULL,
  `Z0IsTop` TINYINT(1) NOT NULL DEFAULT 0,
  `Cost` LONGTEXT NULL,
  `NestType` LONGTEXT NULL,
  `IrEdgeAllowance` LONGTEXT NULL,
  `JobsPerCart` LONGTEXT NULL,
  `OpenCartThreshold` LONGTEXT NULL,
  `Qty` LONGTEXT NULL,
  `Priority` LONGTEXT NULL,
  `AltMatDecreaseQty` TINYINT(1) NOT NULL DEFAULT 0,
  `ScrapCutDistFromPartY` LONGTEXT NULL,
  `ScrapCutDefinition` INT NULL,
  `MinDropOffY` LONGTEXT NULL,
  `SKOffsetDistance` LONGTEXT NULL,
  `SKXSpacingReal` LONGTEXT NULL,
  `SKYSpacingReal` LONGTEXT NULL,
  `SKEqualSpacing` TINYINT(1) NOT NULL DEFAULT 0,
  `SKXSpacingEQ` LONGTEXT NULL,
  `SKYSpacingEQ` LONGTEXT NULL,
  `SKEnable` TINYINT(1) NOT NULL DEFAULT 0,
  `scrap_overcut` LONGTEXT NULL,
  `InventoryToDiffMat` TINYINT(1) NOT NULL DEFAULT 0,
  `InventoryScrapDiffMat` LONGTEXT NULL,
  `MaterialGUID` LONGTEXT NULL,
  `InventoryToDiffMat_SwapAxis` TINYINT(1) NOT NULL DEFAULT 0,
  `TwoSidedMaterial` TINYINT(1) NOT NULL DEFAULT 0,
  `SecondSideMaterial` LONGTEXT NULL,
  `VeneerMatch` TINYINT(1) NOT NULL DEFAULT 0,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  `Attribute6` LONGTEXT NULL,
  `Attribute7` LONGTEXT NULL,
  `Attribute8` LONGTEXT NULL,
  `Attribute9` LONGTEXT NULL,
  `Attribute10` LONGTEXT NULL,
  `YieldThreshold` LONGTEXT NULL,
  `MaterialType` LONGTEXT NULL,
  `OverSizeScrapSplit` TINYINT(1) NOT NULL DEFAULT 0,
  `MaxX` LONGTEXT NULL,
  `MaxY` LONGTEXT NULL,
  `MinXSplit` LONGTEXT NULL,
  `MinYSplit` LONGTEXT NULL,
  PRIMARY KEY (`MaterialID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `MergedJob` (
  `MergeGUID` VARCHAR(64) NOT NULL,
  `Mergename` LONGTEXT NULL,
  PRIMARY KEY (`MergeGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `MergeList` (
  `ListID` BIGINT NOT NULL AUTO_INCREMENT,
  `MergeGUID` LONGTEXT NULL,
  `JobGUID` LONGTEXT NULL,
  PRIMARY KEY (`ListID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `OutsideLayer` (
  `OutsideLayerGUID` VARCHAR(64) NOT NULL,
  `LayerName` LONGTEXT NULL,
  `Priority` BIGINT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  PRIMARY KEY (`OutsideLayerGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `PartRecord` (
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  `PartGUID` VARCHAR(64) NOT NULL,
  `JobGUID` LONGTEXT NULL,
  `PartName` LONGTEXT NULL,
  `PartMaterial` LONGTEXT NULL,
  `XDim` LONGTEXT NULL,
  `YDim` LONGTEXT NULL,
  `ZDim` LONGTEXT NULL,
  `Qty` LONGTEXT NULL,
  `Description` LONGTEXT NULL,
  `IgnorePanel` TINYINT(1) NOT NULL DEFAULT 0,
  `Backside` LONGTEXT NULL,
  `LabelInfo1` LONGTEXT NULL,
  `LabelInfo2` LONGTEXT NULL,
  `LabelInfo3` LONGTEXT NULL,
  `LabelInfo4` LONGTEXT NULL,
  `CabVisOrCbware` LONGTEXT NULL,
  `ManualOrgin` LONGTEXT NULL,
  `Expansion3` LONGTEXT NULL,
  `Expansion4` LONGTEXT NULL,
  `Expansion5` LONGTEXT NULL,
  `Expansion6` LONGTEXT NULL,
  `Expansion7` LONGTEXT NULL,
  `Expansion8` LONGTEXT NULL,
  `Expansion9` LONGTEXT NULL,
  `Expansion10` LONGTEXT NULL,
  `NumberOfVars` BIGINT NULL,
  `PartType` LONGTEXT NULL,
  `IsAssembly` TINYINT(1) NOT NULL DEFAULT 0,
  `AssemblyGUID` LONGTEXT NULL,
  `DOITFilePrimary` LONGTEXT NULL,
  `DOITFileSEcondary` LONGTEXT NULL,
  `KnowDrawPrim` LONGTEXT NULL,
  `KnowDrawSec` LONGTEXT NULL,
  `PostPrim` LONGTEXT NULL,
  `PostSec` LONGTEXT NULL,
  `RotatePart` TINYINT(1) NOT NULL DEFAULT 0,
  `RotateAngle` INT NULL,
  `PassedPartName` LONGTEXT NULL,
  `PartNum` BIGINT NOT NULL DEFAULT 0,
  `OrginX` LONGTEXT NULL,
  `OrginY` LONGTEXT NULL,
  `OrginZ` LONGTEXT NULL,
  `UseSecKnow` TINYINT(1) NOT NULL DEFAULT 0,
  `UseSecPost` TINYINT(1) NOT NULL DEFAULT 0,
  `UseSecDOIT` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritJobKnw` TINYINT(1) NOT NULL DEFAULT 0,
  `StartPointLong` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritLabelData` TINYINT(1) NOT NULL DEFAULT 0,
  `CNCFileNameComponent` LONGTEXT NULL,
  `InheritPrimDOIT` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritPrimKnow` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritPrimPost` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritSecDOIT` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritSecKnow` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritSecPost` TINYINT(1) NOT NULL DEFAULT 0,
  `times` DATETIME(3) NULL,
  `ShapeDone` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelInfo5` LONGTEXT NULL,
  `LabelInfo6` LONGTEXT NULL,
  `LabelInfo7` LONGTEXT NULL,
  `LabelInfo8` LONGTEXT NULL,
  `MaterialID` BIGINT NULL,
  `NestPartRotation` LONGTEXT NULL,
  `FillerQty` BIGINT NULL,
  `OpenCartControlKey` LONGTEXT NULL,
  `Mirror` TINYINT(1) NOT NULL DEFAULT 0,
  `MirrorType` LONGTEXT NULL,
  `ClusterName` LONGTEXT NULL,
  `ClusterLocationPoint` LONGTEXT NULL,
  `ClusterNormalVector` LONGTEXT NULL,
  `ClusterRotation` LONGTEXT NULL,
  `ClusterExpansion1` LONGTEXT NULL,
  `ClusterExpansion2` LONGTEXT NULL,
  `OutputToSaw` TINYINT(1) NULL,
  `LabelInfo9` LONGTEXT NULL,
  `LabelInfo10` LONGTEXT NULL,
  `LabelInfo11` LONGTEXT NULL,
  `LabelInfo12` LONGTEXT NULL,
  `LabelInfo13` LONGTEXT NULL,
  `LabelInfo14` LONGTEXT NULL,
  `LabelInfo15` LONGTEXT NULL,
  `LabelInfo16` LONGTEXT NULL,
  PRIMARY KEY (`PartGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `ReservedWord` (
  `ID` BIGINT NOT NULL AUTO_INCREMENT,
  `Word` LONGTEXT NULL,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Scrap` (
  `ScrapID` BIGINT NOT NULL AUTO_INCREMENT,
  `MaterialID` BIGINT NULL,
  `YDim` LONGTEXT NULL,
  `XDim` LONGTEXT NULL,
  `Qty` INT NULL,
  `Priority` INT NULL,
  `Description` LONGTEXT NULL,
  `MaterialCode` LONGTEXT NULL,
  `StockType` LONGTEXT NULL,
  `Cost` LONGTEXT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  `Bin` LONGTEXT NULL,
  `CustomID` LONGTEXT NULL,
  PRIMARY KEY (`ScrapID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `SystemDefault` (
  `SysPrefID` BIGINT NOT NULL AUTO_INCREMENT,
  `AcadLoc` LONGTEXT NULL,
  `ZalrelioLoc` LONGTEXT NULL,
  `KnwDwgDir` LONGTEXT NULL,
  `DOITFileDir` LONGTEXT NULL,
  `GCodeFileDir` LONGTEXT NULL,
  `DefaultSCNDir` LONGTEXT NULL,
  `DefaultDWGDir` LONGTEXT NULL,
  `DefaultDXFDir` LONGTEXT NULL,
  `OutsideNestLayers` LONGTEXT NULL,
  `DOITLayers` LONGTEXT NULL,
  `StartPointShiftLayers` LONGTEXT NULL,
  `M2CPath` LONGTEXT NULL,
  `M2CVersion` LONGTEXT NULL,
  `M2CFullVersion` LONGTEXT NULL,
  `DataBasePath` LONGTEXT NULL,
  `LabelFile` LONGTEXT NULL,
  `SmallArea` LONGTEXT NULL,
  `GCodeExt` LONGTEXT NULL,
  `IsOldFormat` TINYINT(1) NOT NULL DEFAULT 0,
  `ScrapManagement` TINYINT(1) NOT NULL DEFAULT 0,
  `WmfFile` TINYINT(1) NOT NULL DEFAULT 0,
  `RenameLayers` TINYINT(1) NOT NULL DEFAULT 0,
  `MeasurementSystem` INT NULL,
  `DefaultMaterial` LONGTEXT NULL,
  `DefaultInQueue` LONGTEXT NULL,
  `DefaultOutQueue` LONGTEXT NULL,
  `DefaultStaticQueue` LONGTEXT NULL,
  `DefaultQty` INT NULL,
  `NameSpace1` INT NULL,
  `NameSpace2` INT NULL,
  `NameSpace3` INT NULL,
  `NameSpace4` INT NULL,
  `NameSpace5` INT NULL,
  `AxesIdentifier` TINYINT(1) NULL,
  `UseDelimiter` TINYINT(1) NULL,
  `DelimiterStandard` INT NULL,
  `DelimiterOther` LONGTEXT NULL,
  `MatAttrib1` LONGTEXT NULL,
  `MatAttrib2` LONGTEXT NULL,
  `MatAttrib3` LONGTEXT NULL,
  `MatAttrib4` LONGTEXT NULL,
  `MatAttrib5` LONGTEXT NULL,
  `MatAttrib6` LONGTEXT NULL,
  `MatAttrib7` LONGTEXT NULL,
  `MatAttrib8` LONGTEXT NULL,
  `MatAttrib9` LONGTEXT NULL,
  `MatAttrib10` LONGTEXT NULL,
  `TurnOffThoughtBubbleHelp` TINYINT(1) NOT NULL DEFAULT 0,
  `ShapeDoneFolder` LONGTEXT NULL,
  `ShapeDone` TINYINT(1) NOT NULL DEFAULT 0,
  `AutoNestPartsPath` LONGTEXT NULL,
  `OutsideLayerPrefix` TINYINT(1) NOT NULL DEFAULT 0,
  `EnableTiaraSS` TINYINT(1) NOT NULL DEFAULT 0,
  `EnableMaterialHandling` TINYINT(1) NOT NULL DEFAULT 0,
  `EnableGCodeScanning` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultPrinter` LONGTEXT NULL,
  `AutoPrintLimitCheckRpt` TINYINT(1) NOT NULL DEFAULT 0,
  `IncludeDynVars` TINYINT(1) NOT NULL DEFAULT 0,
  `EnablePartPreview` TINYINT(1) NOT NULL DEFAULT 0,
  `MatDescCode` BIGINT NULL,
  `WindowWidth` BIGINT NULL,
  `WindowHeight` BIGINT NULL,
  `lvJobsHeight` BIGINT NULL,
  `dgPartsHeight` BIGINT NULL,
  `SplitContainerDistance` BIGINT NULL,
  `PAGMaterials` BIGINT NULL,
  `ContinuousJobId` TINYINT(1) NOT NULL DEFAULT 0,
  `SubfolderCodeSingleDWGs` TINYINT(1) NOT NULL DEFAULT 0,
  `SubfolderLabels` TINYINT(1) NOT NULL DEFAULT 0,
  `SubfolderNestedDWGS` TINYINT(1) NOT NULL DEFAULT 0,
  `SubfolderReports` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultImpWizard` LONGTEXT NULL,
  `ShowPartProperties` TINYINT(1) NOT NULL DEFAULT 0,
  `TouchNPrintLabel` LONGTEXT NULL,
  `DefMatNewMaterials` LONGTEXT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  `ManagedRecordLocking` TINYINT(1) NOT NULL DEFAULT 0,
  `ShowLimitCheckDialog` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultMultiPostDir` LONGTEXT NULL,
  `CodeSingleOutput` INT NOT NULL DEFAULT 0,
  `AcadPrinter` LONGTEXT NULL,
  `AcadVersion` INT NOT NULL DEFAULT 0,
  `AddPart_LastPath` LONGTEXT NULL,
  `AddPart_LastType` TINYINT UNSIGNED NOT NULL DEFAULT 0,
  `BatchJobFolderGUID` LONGTEXT NULL,
  `DeletedMaterialId` BIGINT NOT NULL DEFAULT 0,
  `LanguageId` INT NOT NULL DEFAULT 0,
  `FileDia` INT NOT NULL DEFAULT 0,
  `CmdDia` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`SysPrefID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `SysVarChangedEntry` (
  `id` BIGINT NOT NULL AUTO_INCREMENT,
  `JobGUID` LONGTEXT NULL,
  `Description` LONGTEXT NULL,
  `Entry_Date_Time` DATETIME(3) NULL,
  `Status` DECIMAL(18,4) NULL,
  `Color` LONGTEXT NULL,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`id`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `TagVar` (
  `TaggedVarGUID` VARCHAR(64) NOT NULL,
  `PartGUId` LONGTEXT NULL,
  `VarName` LONGTEXT NULL,
  `VarValue` LONGTEXT NULL,
  `VarFormula` LONGTEXT NULL,
  `SortID` BIGINT NOT NULL DEFAULT 0,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`TaggedVarGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `TagVarsTemp` (
  `TaggedVarGUID` VARCHAR(64) NOT NULL,
  `PartGUId` LONGTEXT NULL,
  `VarName` LONGTEXT NULL,
  `VarValue` LONGTEXT NULL,
  `VarFormula` LONGTEXT NULL,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`TaggedVarGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `UserButton` (
  `ButtonsID` BIGINT NOT NULL AUTO_INCREMENT,
  `description` LONGTEXT NULL,
  `path` LONGTEXT NULL,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`ButtonsID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `WizFormat` (
  `FormatID` BIGINT NOT NULL AUTO_INCREMENT,
  `FormatName` LONGTEXT NULL,
  `FormatSpec` LONGTEXT NULL,
  `MaterialFormat` TINYINT(1) NULL,
  `FormatType` BIGINT NULL,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`FormatID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `LabelConfiguration` (
  `PrimGUID` VARCHAR(64) NOT NULL,
  `SingleLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `SheetLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `PartLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `ScrapLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `MaterialLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `JobLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `NcCodeLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `BorderEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelImage` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelImageDPI` INT NOT NULL DEFAULT 0,
  `LabelPrint` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelPrinter` LONGTEXT NULL,
  `LabelPrinterResolution` LONGTEXT NULL,
  `SheetLabelTemplate` LONGTEXT NULL,
  `NCCodeLabelTemplate` LONGTEXT NULL,
  `MaterialLabelTemplate` LONGTEXT NULL,
  `JobLabelTemplate` LONGTEXT NULL,
  `ScrapLabelTemplate` LONGTEXT NULL,
  `PartLabelTemplate` LONGTEXT NULL,
  `PartLabelNamingScheme` LONGTEXT NULL,
  `ImageFormat` LONGTEXT NULL,
  `Name` LONGTEXT NULL,
  PRIMARY KEY (`PrimGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `XREF_JobRecord_LabelConfiguration` (
  `PrimGUID` VARCHAR(64) NOT NULL,
  `JobGUID` LONGTEXT NULL,
  `ConfigGUID` LONGTEXT NULL,
  `Active` TINYINT(1) NULL,
  `OutputTNP` TINYINT(1) NULL,
  `OutputSaw` TINYINT(1) NULL,
  PRIMARY KEY (`PrimGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `VersionRegistration` (
  `id` INT NOT NULL AUTO_INCREMENT,
  `ProductYear` INT NULL,
  `MajorRevision` INT NULL,
  `Minor` INT NULL,
  `MinorRevision` INT NULL,
  `DateChanged` DATETIME(3) NULL,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`id`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `MultiPostTemplate` (
  `PrimGUID` VARCHAR(64) NOT NULL,
  `JobSettings` TINYINT(1) NOT NULL DEFAULT 0,
  `SystemSettings` TINYINT(1) NOT NULL DEFAULT 0,
  `MaterialSettings` TINYINT(1) NOT NULL DEFAULT 0,
  `PostProcessor` TINYINT(1) NOT NULL DEFAULT 0,
  `NCVarFile` TINYINT(1) NOT NULL DEFAULT 0,
  `Name` LONGTEXT NULL,
  `TemplateFilename` LONGTEXT NULL,
  `JobGUID` LONGTEXT NULL,
  `Active` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`PrimGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `InsideLayer` (
  `InsideLayerGUID` VARCHAR(64) NOT NULL,
  `LayerName` LONGTEXT NULL,
  `Priority` BIGINT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  PRIMARY KEY (`InsideLayerGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `MaterialType` (
  `MaterialTypeGUID` VARCHAR(64) NOT NULL,
  `MaterialTypeName` LONGTEXT NULL,
  PRIMARY KEY (`MaterialTypeGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `InterferenceCheckLayers` (
  `LayerGUID` VARCHAR(64) NOT NULL,
  `LayerName` LONGTEXT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  PRIMARY KEY (`LayerGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;

-- The single rows a new installation has: system defaults, job defaults and label captions.
INSERT INTO `SystemDefault` (`SysPrefID`) SELECT 1 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM `SystemDefault`);
INSERT INTO `JobDefault` (`JobID`) SELECT 1 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM `JobDefault`);
INSERT INTO `LabelCaption` (`id`) SELECT 1 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM `LabelCaption`);

DELIMITER //
DROP PROCEDURE IF EXISTS `sp_SystemDefaults_SelectAll`//
CREATE PROCEDURE `sp_SystemDefaults_SelectAll`()
BEGIN
  SELECT * FROM `SystemDefault`;
END//
DROP PROCEDURE IF EXISTS `spGetSystemDefaults`//
CREATE PROCEDURE `spGetSystemDefaults`()
BEGIN
  SELECT * FROM `SystemDefault`;
END//
DROP PROCEDURE IF EXISTS `spGetLabelCaptions`//
CREATE PROCEDURE `spGetLabelCaptions`()
BEGIN
  SELECT * FROM `LabelCaption`;
END//
DROP PROCEDURE IF EXISTS `spGetJobDefaults`//
CREATE PROCEDURE `spGetJobDefaults`()
BEGIN
  SELECT * FROM `JobDefault`;
END//
DROP PROCEDURE IF EXISTS `spGetWizFormats`//
CREATE PROCEDURE `spGetWizFormats`()
BEGIN
  SELECT * FROM `WizFormat`;
END//
DROP PROCEDURE IF EXISTS `spGetUserButtons`//
CREATE PROCEDURE `spGetUserButtons`()
BEGIN
  SELECT * FROM `UserButton`;
END//
DROP PROCEDURE IF EXISTS `spGetDefaultDynVars`//
CREATE PROCEDURE `spGetDefaultDynVars`()
BEGIN
  SELECT * FROM `DefaultDynVar`;
END//
DROP PROCEDURE IF EXISTS `sp_MaterialType_GetAllRecords`//
CREATE PROCEDURE `sp_MaterialType_GetAllRecords`()
BEGIN
  SELECT * FROM `MaterialType`;
END//
DROP PROCEDURE IF EXISTS `sp_VersionRegistration_GetRow`//
CREATE PROCEDURE `sp_VersionRegistration_GetRow`()
BEGIN
  SELECT * FROM `VersionRegistration` LIMIT 1;
END//
DROP PROCEDURE IF EXISTS `spUpdateJobRecordRootFolder`//
CREATE PROCEDURE `spUpdateJobRecordRootFolder`()
BEGIN
  UPDATE `JobRecord` SET `FolderGUID` = (SELECT `FolderGUID` FROM `FolderStructure` WHERE `SubordinateTo` IS NULL OR `SubordinateTo` = '' ORDER BY `Level` LIMIT 1) WHERE `FolderGUID` IS NULL OR `FolderGUID` = '';
END//
DROP PROCEDURE IF EXISTS `spUpdateFolderStructureRootFolder`//
CREATE PROCEDURE `spUpdateFolderStructureRootFolder`()
BEGIN
  UPDATE `FolderStructure` SET `Level` = 0 WHERE `SubordinateTo` IS NULL OR `SubordinateTo` = '';
END//
DROP PROCEDURE IF EXISTS `f_spCreateTables`//
CREATE PROCEDURE `f_spCreateTables`()
BEGIN
  CREATE TABLE IF NOT EXISTS `AuditTrail` (
  `AuditTrailID` INT NOT NULL AUTO_INCREMENT,
  `AuditText` LONGTEXT NULL,
  `AuditDate` DATETIME(3) NULL,
  PRIMARY KEY (`AuditTrailID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `BatchedJob` (
  `BatchGUID` VARCHAR(64) NOT NULL,
  `BatchName` LONGTEXT NULL,
  PRIMARY KEY (`BatchGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `BatchList` (
  `BatchID` BIGINT NOT NULL AUTO_INCREMENT,
  `BatchGUID` LONGTEXT NULL,
  `JobGUID` LONGTEXT NULL,
  PRIMARY KEY (`BatchID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `DefaultDynVar` (
  `ID` BIGINT NOT NULL AUTO_INCREMENT,
  `DynGUID` LONGTEXT NULL,
  `JobGUID` LONGTEXT NULL,
  `DynVarName` LONGTEXT NULL,
  `VarValue` LONGTEXT NULL,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `DynVar` (
  `DynGUID` VARCHAR(64) NOT NULL,
  `JobGUID` LONGTEXT NULL,
  `DynVarName` LONGTEXT NULL,
  `VarValue` LONGTEXT NULL,
  `SortID` BIGINT NOT NULL DEFAULT 0,
  PRIMARY KEY (`DynGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `ExcLayer` (
  `ExcLayerGUID` VARCHAR(64) NOT NULL,
  `LayerName` LONGTEXT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  PRIMARY KEY (`ExcLayerGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `FolderStructure` (
  `FolderGUID` VARCHAR(64) NOT NULL,
  `FolderName` LONGTEXT NULL,
  `FolderDesc` LONGTEXT NULL,
  `CreateDate` DATETIME(3) NULL,
  `SubordinateTo` LONGTEXT NULL,
  `Level` BIGINT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  PRIMARY KEY (`FolderGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `IncLayer` (
  `IncLayerGUID` VARCHAR(64) NOT NULL,
  `LayerName` LONGTEXT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  PRIMARY KEY (`IncLayerGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `JobDefault` (
  `JobID` BIGINT NOT NULL AUTO_INCREMENT,
  `JobName` LONGTEXT NULL,
  `PrimaryDrawing` LONGTEXT NULL,
  `PrimaryPost` LONGTEXT NULL,
  `SecondaryDrawing` LONGTEXT NULL,
  `SecondaryPost` LONGTEXT NULL,
  `DOITFile` LONGTEXT NULL,
  `PrintNest` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintSingleParts` TINYINT(1) NOT NULL DEFAULT 0,
  `PartNameRecNum` TINYINT(1) NOT NULL DEFAULT 0,
  `MeasurementSystem` INT NULL,
  `NCCodeExtension` LONGTEXT NULL,
  `PrimaryDrawingScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `SecondaryDrawingScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultMaterial` LONGTEXT NULL,
  `DefaultQty` BIGINT NULL,
  `NameSpace1` BIGINT NULL,
  `NameSpace2` BIGINT NULL,
  `NameSpace3` BIGINT NULL,
  `NameSpace4` BIGINT NULL,
  `NameSpace5` BIGINT NULL,
  `JobGUID` LONGTEXT NULL,
  `DXFLaser` TINYINT(1) NOT NULL DEFAULT 0,
  `DontInventoryScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `SaveNest` TINYINT(1) NOT NULL DEFAULT 0,
  `SaveAnestParts` TINYINT(1) NOT NULL DEFAULT 0,
  `Delimiter2` LONGTEXT NULL,
  `Delimiter3` LONGTEXT NULL,
  `Delimiter4` LONGTEXT NULL,
  `Delimiter5` LONGTEXT NULL,
  `LabelInfo1` LONGTEXT NULL,
  `LabelInfo2` LONGTEXT NULL,
  `LabelInfo3` LONGTEXT NULL,
  `LabelInfo4` LONGTEXT NULL,
  `CNCNameSpace1` BIGINT NULL,
  `CNCNameSpace2` BIGINT NULL,
  `CNCNameSpace3` BIGINT NULL,
  `CNCNameSpace4` BIGINT NULL,
  `CNCNameSpace5` BIGINT NULL,
  `JobDescription` LONGTEXT NULL,
  `SPCNCNameSpace1` BIGINT NULL,
  `SPCNCNameSpace2` BIGINT NULL,
  `SPCNCNameSpace3` BIGINT NULL,
  `SPCNCNameSpace4` BIGINT NULL,
  `SPCNCNameSpace5` BIGINT NULL,
  `UsePrimaryKnowDrawing` TINYINT(1) NOT NULL DEFAULT 0,
  `UsePrimaryPost` TINYINT(1) NOT NULL DEFAULT 0,
  `Template` TINYINT(1) NOT NULL DEFAULT 0,
  `SaveGeometry` TINYINT(1) NOT NULL DEFAULT 0,
  `RepeatedLayout` TINYINT(1) NOT NULL DEFAULT 0,
  `QtyPrintLabel` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintSingleBarCode` TINYINT(1) NOT NULL DEFAULT 0,
  `UseAnestDefaults` TINYINT(1) NOT NULL DEFAULT 0,
  `SecondShiftName` LONGTEXT NULL,
  `PackingDirection` BIGINT NULL,
  `NestingStart` LONGTEXT NULL,
  `LabelParts` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelRepParts` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelTextSize` LONGTEXT NULL,
  `SummaryReport` TINYINT(1) NOT NULL DEFAULT 0,
  `SummaryTextSize` LONGTEXT NULL,
  `Accuracy` BIGINT NULL,
  `FileFormat` LONGTEXT NULL,
  `ShapeDone` TINYINT(1) NOT NULL DEFAULT 0,
  `SheetOrgin` BIGINT NULL,
  `PartShapeDone` TINYINT(1) NOT NULL DEFAULT 0,
  `SheetNumberPersist` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintJobReports` TINYINT(1) NOT NULL DEFAULT 0,
  `StartPointLong` TINYINT(1) NOT NULL DEFAULT 0,
  `Bridge` TINYINT(1) NOT NULL DEFAULT 0,
  `BridgeWidth` DECIMAL(18,4) NULL,
  `MinCornerOffset` DECIMAL(18,4) NULL,
  `MinAngle` DECIMAL(18,4) NULL,
  `MinBridgePerPart` BIGINT NULL,
  `CodeAsSinglePart` TINYINT(1) NOT NULL DEFAULT 0,
  `NestPart` TINYINT(1) NOT NULL DEFAULT 0,
  `CommonLine` TINYINT(1) NOT NULL DEFAULT 0,
  `NestAndCodeSinglePart` TINYINT(1) NOT NULL DEFAULT 0,
  `RenameLayers` TINYINT(1) NOT NULL DEFAULT 0,
  `SmallArea` DECIMAL(18,4) NULL,
  `SequenceSort` BIGINT NULL,
  `CreateSummaryReport` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultFillerQty` BIGINT NULL,
  `IsIrregularPart` TINYINT(1) NOT NULL DEFAULT 0,
  `HasBacksidePart` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelInfo5` LONGTEXT NULL,
  `LabelInfo6` LONGTEXT NULL,
  `LabelInfo7` LONGTEXT NULL,
  `LabelInfo8` LONGTEXT NULL,
  `AssemblyUseMasterSettings` TINYINT(1) NOT NULL DEFAULT 0,
  `NestHorzSpacing` LONGTEXT NULL,
  `NestVertSpacing` LONGTEXT NULL,
  `NestLayoutsPerRow` LONGTEXT NULL,
  `NestSummaryLocation` LONGTEXT NULL,
  `NestSummaryLength` LONGTEXT NULL,
  `OpenCartControlCBOKey` LONGTEXT NULL,
  `BacksideNesting` TINYINT(1) NOT NULL DEFAULT 0,
  `AssemblyLabelsInheritSetting` BIGINT NULL,
  `DisplayPoint` INT NULL,
  `IsTextDisplayLongEdge` TINYINT(1) NOT NULL DEFAULT 0,
  `IsTextDisplayPartRotation` TINYINT(1) NOT NULL DEFAULT 0,
  `IsTextDisplayReduceScale` TINYINT(1) NOT NULL DEFAULT 0,
  `ToleranceAngle` DECIMAL(18,4) NULL,
  `LengthScaleFactor` DECIMAL(18,4) NULL,
  `WidthScaleFactor` DECIMAL(18,4) NULL,
  `AutoScaleFactor` DECIMAL(18,4) NULL,
  `HorizontalOnly` TINYINT(1) NOT NULL DEFAULT 0,
  `ClusterName` LONGTEXT NULL,
  `ClusterLocationPoint` LONGTEXT NULL,
  `ClusterNormalVector` LONGTEXT NULL,
  `ClusterRotation` LONGTEXT NULL,
  `ClusterExpansion1` LONGTEXT NULL,
  `ClusterExpansion2` LONGTEXT NULL,
  `ClusterParts` BIGINT NOT NULL DEFAULT 0,
  `TNPOutputConfig` LONGTEXT NULL,
  `PartMultiplier` INT NULL,
  `IsPartMultiplierEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `SPCSmallPartZone` BIGINT NULL,
  `SPCPercentExtension` DECIMAL(18,4) NULL,
  `AccNDec` INT NULL,
  `BridgeOverride` LONGTEXT NULL,
  `ClusterBridge` DECIMAL(18,4) NULL,
  `ForceSquare` INT NULL,
  `FlattenSpline` INT NULL,
  `NestHeaderTextHeight` DECIMAL(18,4) NULL,
  `PrintNestPDF` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintSinglePDF` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintMaterialUsagePDF` TINYINT(1) NOT NULL DEFAULT 0,
  `CombinePDFs` INT NULL,
  `PinTrimAmount` LONGTEXT NULL,
  `PIPEnabled` INT NULL,
  `PIPArea` DECIMAL(18,4) NULL,
  `PIPLayer` LONGTEXT NULL,
  `PIPXMin` DECIMAL(18,4) NULL,
  `PIPYMin` DECIMAL(18,4) NULL,
  `PlotDirection` INT NULL,
  `GeometryScale` DECIMAL(18,4) NULL,
  `SinglePrefix` LONGTEXT NULL,
  `SingleSuffix` LONGTEXT NULL,
  `SmallDimension` DECIMAL(18,4) NULL,
  `StartPointOverride` LONGTEXT NULL,
  `SingleEdgeAllowance` INT NULL,
  `SingleSummaryReport` TINYINT(1) NOT NULL DEFAULT 0,
  `PIPNoCutLayer` LONGTEXT NULL,
  `EnableCutterBridge` TINYINT(1) NOT NULL DEFAULT 0,
  `SmallPartEdgeOffset` DECIMAL(18,4) NULL,
  `StaydownPIPBridging` INT NULL,
  `SMXArea` DECIMAL(18,4) NULL,
  `SMXDimension` DECIMAL(18,4) NULL,
  `FillerPackingControl` TINYINT(1) NOT NULL DEFAULT 0,
  `SKMinimumX` DECIMAL(18,4) NULL,
  `SKMinimumY` DECIMAL(18,4) NULL,
  `SKCutoffControl` TINYINT(1) NOT NULL DEFAULT 0,
  `PinTrimAmountX` LONGTEXT NULL,
  `EnableMaterialTypeStacking` TINYINT(1) NOT NULL DEFAULT 0,
  `BridgeRadius` DECIMAL(18,4) NULL,
  `ISMLArea` DECIMAL(18,4) NULL,
  `ISMLDimension` DECIMAL(18,4) NULL,
  `ISMXArea` DECIMAL(18,4) NULL,
  `ISMXDimension` DECIMAL(18,4) NULL,
  `RenameInsideLayers` TINYINT(1) NULL,
  `LabelInfo9` LONGTEXT NULL,
  `LabelInfo10` LONGTEXT NULL,
  `LabelInfo11` LONGTEXT NULL,
  `LabelInfo12` LONGTEXT NULL,
  `LabelInfo13` LONGTEXT NULL,
  `LabelInfo14` LONGTEXT NULL,
  `LabelInfo15` LONGTEXT NULL,
  `LabelInfo16` LONGTEXT NULL,
  `CreateFMAFile` TINYINT(1) NULL,
  `NestMode` INT NULL,
  `StockDisplayFilter` INT NULL,
  `EnableNestingTaskSummary` TINYINT(1) NULL,
  PRIMARY KEY (`JobID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `JobRecord` (
  `CNCNameSpace3` BIGINT NULL,
  `CNCNameSpace4` BIGINT NULL,
  `CNCNameSpace5` BIGINT NULL,
  `JobDescription` LONGTEXT NULL,
  `SPCNCNameSpace1` BIGINT NULL,
  `SPCNCNameSpace2` BIGINT NULL,
  `SPCNCNameSpace3` BIGINT NULL,
  `SPCNCNameSpace4` BIGINT NULL,
  `SPCNCNameSpace5` BIGINT NULL,
  `UsePrimaryKnowDrawing` TINYINT(1) NOT NULL DEFAULT 0,
  `UsePrimaryPost` TINYINT(1) NOT NULL DEFAULT 0,
  `Template` TINYINT(1) NOT NULL DEFAULT 0,
  `SaveGeometry` TINYINT(1) NOT NULL DEFAULT 0,
  `RepeatedLayout` TINYINT(1) NOT NULL DEFAULT 0,
  `QtyPrintLabel` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintSingleBarCode` TINYINT(1) NOT NULL DEFAULT 0,
  `UseAnestDefaults` TINYINT(1) NOT NULL DEFAULT 0,
  `SecondShiftName` LONGTEXT NULL,
  `PackingDirection` BIGINT NULL,
  `NestingStart` LONGTEXT NULL,
  `LabelParts` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelRepParts` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelTextSize` LONGTEXT NULL,
  `SummaryReport` TINYINT(1) NOT NULL DEFAULT 0,
  `SummaryTextSize` LONGTEXT NULL,
  `Accuracy` BIGINT NULL,
  `FileFormat` LONGTEXT NULL,
  `ShapeDone` TINYINT(1) NOT NULL DEFAULT 0,
  `SheetOrgin` BIGINT NULL,
  `PartShapeDone` TINYINT(1) NOT NULL DEFAULT 0,
  `SheetNumberPersist` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintJobReports` TINYINT(1) NOT NULL DEFAULT 0,
  `StartPointLong` TINYINT(1) NOT NULL DEFAULT 0,
  `Bridge` TINYINT(1) NOT NULL DEFAULT 0,
  `BridgeWidth` DECIMAL(18,4) NULL,
  `MinCornerOffset` DECIMAL(18,4) NULL,
  `MinAngle` DECIMAL(18,4) NULL,
  `MinBridgePerPart` BIGINT NULL,
  `CodeAsSinglePart` TINYINT(1) NOT NULL DEFAULT 0,
  `NestPart` TINYINT(1) NOT NULL DEFAULT 0,
  `CommonLine` TINYINT(1) NOT NULL DEFAULT 0,
  `NestAndCodeSinglePart` TINYINT(1) NOT NULL DEFAULT 0,
  `RenameLayers` TINYINT(1) NOT NULL DEFAULT 0,
  `SmallArea` DECIMAL(18,4) NULL,
  `SequenceSort` BIGINT NULL,
  `CreateSummaryReport` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultFillerQty` BIGINT NULL,
  `IsIrregularPart` TINYINT(1) NOT NULL DEFAULT 0,
  `HasBacksidePart` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelInfo5` LONGTEXT NULL,
  `LabelInfo6` LONGTEXT NULL,
  `LabelInfo7` LONGTEXT NULL,
  `LabelInfo8` LONGTEXT NULL,
  `AssemblyUseMasterSettings` TINYINT(1) NOT NULL DEFAULT 0,
  `NestHorzSpacing` LONGTEXT NULL,
  `NestVertSpacing` LONGTEXT NULL,
  `NestLayoutsPerRow` LONGTEXT NULL,
  `NestSummaryLocation` LONGTEXT NULL,
  `NestSummaryLength` LONGTEXT NULL,
  `OpenCartControlCBOKey` LONGTEXT NULL,
  `BacksideNesting` TINYINT(1) NOT NULL DEFAULT 0,
  `AssemblyLabelsInheritSetting` BIGINT NULL,
  `IsPartMultiplierEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `PartMultiplier` INT NULL,
  `DisplayPoint` INT NULL,
  `IsTextDisplayLongEdge` TINYINT(1) NOT NULL DEFAULT 0,
  `IsTextDisplayPartRotation` TINYINT(1) NOT NULL DEFAULT 0,
  `IsTextDisplayReduceScale` TINYINT(1) NOT NULL DEFAULT 0,
  `ToleranceAngle` DECIMAL(18,4) NULL,
  `LengthScaleFactor` DECIMAL(18,4) NULL,
  `WidthScaleFactor` DECIMAL(18,4) NULL,
  `AutoScaleFactor` DECIMAL(18,4) NULL,
  `HorizontalOnly` TINYINT(1) NOT NULL DEFAULT 0,
  `ClusterName` LONGTEXT NULL,
  `ClusterLocationPoint` LONGTEXT NULL,
  `ClusterNormalVector` LONGTEXT NULL,
  `ClusterRotation` LONGTEXT NULL,
  `ClusterExpansion1` LONGTEXT NULL,
  `ClusterExpansion2` LONGTEXT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  `ClusterParts` BIGINT NULL,
  `TNPOutputConfig` LONGTEXT NULL,
  `SPCSmallPartZone` BIGINT NULL,
  `SPCPercentExtension` DECIMAL(18,4) NULL,
  `AccNDec` INT NULL,
  `BridgeOverride` LONGTEXT NULL,
  `ClusterBridge` DECIMAL(18,4) NULL,
  `ForceSquare` INT NULL,
  `FlattenSpline` INT NULL,
  `NestHeaderTextHeight` DECIMAL(18,4) NULL,
  `PrintNestPDF` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintSinglePDF` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintMaterialUsagePDF` TINYINT(1) NOT NULL DEFAULT 0,
  `CombinePDFs` INT NULL,
  `PinTrimAmount` LONGTEXT NULL,
  `PIPEnabled` INT NULL,
  `PIPArea` DECIMAL(18,4) NULL,
  `PIPLayer` LONGTEXT NULL,
  `PIPXMin` DECIMAL(18,4) NULL,
  `PIPYMin` DECIMAL(18,4) NULL,
  `PlotDirection` INT NULL,
  `GeometryScale` DECIMAL(18,4) NULL,
  `SinglePrefix` LONGTEXT NULL,
  `SingleSuffix` LONGTEXT NULL,
  `SmallDimension` DECIMAL(18,4) NULL,
  `StartPointOverride` LONGTEXT NULL,
  `SingleEdgeAllowance` INT NULL,
  `SingleSummaryReport` TINYINT(1) NOT NULL DEFAULT 0,
  `PIPNoCutLayer` LONGTEXT NULL,
  `EnableCutterBridge` TINYINT(1) NOT NULL DEFAULT 0,
  `SmallPartEdgeOffset` DECIMAL(18,4) NULL,
  `StaydownPIPBridging` INT NULL,
  `SMXArea` DECIMAL(18,4) NULL,
  `SMXDimension` DECIMAL(18,4) NULL,
  `FillerPackingControl` TINYINT(1) NOT NULL DEFAULT 0,
  `SKMinimumX` DECIMAL(18,4) NULL,
  `SKMinimumY` DECIMAL(18,4) NULL,
  `SKCutoffControl` TINYINT(1) NOT NULL DEFAULT 0,
  `PinTrimAmountX` LONGTEXT NULL,
  `EnableMaterialTypeStacking` TINYINT(1) NOT NULL DEFAULT 0,
  `BridgeRadius` DECIMAL(18,4) NULL,
  `ISMLArea` DECIMAL(18,4) NULL,
  `ISMLDimension` DECIMAL(18,4) NULL,
  `ISMXArea` DECIMAL(18,4) NULL,
  `ISMXDimension` DECIMAL(18,4) NULL,
  `RenameInsideLayers` TINYINT(1) NULL,
  `LabelInfo9` LONGTEXT NULL,
  `LabelInfo10` LONGTEXT NULL,
  `LabelInfo11` LONGTEXT NULL,
  `LabelInfo12` LONGTEXT NULL,
  `LabelInfo13` LONGTEXT NULL,
  `LabelInfo14` LONGTEXT NULL,
  `LabelInfo15` LONGTEXT NULL,
  `LabelInfo16` LONGTEXT NULL,
  `CreateFMAFile` TINYINT(1) NULL,
  `NestMode` INT NULL,
  `StockDisplayFilter` INT NULL,
  `EnableNestingTaskSummary` TINYINT(1) NULL,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `AbandonChanges` TINYINT(1) NOT NULL DEFAULT 0,
  `JobGUID` VARCHAR(64) NOT NULL,
  `FolderGUID` LONGTEXT NULL,
  `JobName` LONGTEXT NULL,
  `RowHeader` LONGTEXT NULL,
  `Mac2CodeVersion` LONGTEXT NULL,
  `NumOfDynamicVars` BIGINT NULL,
  `PrimaryDrawing` LONGTEXT NULL,
  `PrimaryPost` LONGTEXT NULL,
  `SecondaryDrawing` LONGTEXT NULL,
  `SecondaryPost` LONGTEXT NULL,
  `DOITFile` LONGTEXT NULL,
  `empty` LONGTEXT NULL,
  `PrintNest` TINYINT(1) NOT NULL DEFAULT 0,
  `PrintSingleParts` TINYINT(1) NOT NULL DEFAULT 0,
  `PartNameRecNum` TINYINT(1) NOT NULL DEFAULT 0,
  `MeasurementSystem` INT NULL,
  `NCCodeExtension` LONGTEXT NULL,
  `PrimaryDrawingScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `SecondaryDrawingScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultACADPrinter` LONGTEXT NULL,
  `DefaultMaterial` LONGTEXT NULL,
  `DateCreated` DATETIME(3) NULL,
  `DateUpdated` DATETIME(3) NULL,
  `DefaultQty` BIGINT NULL,
  `NameSpace1` BIGINT NULL,
  `NameSpace2` BIGINT NULL,
  `NameSpace3` BIGINT NULL,
  `NameSpace4` BIGINT NULL,
  `NameSpace5` BIGINT NULL,
  `Imported` TINYINT(1) NOT NULL DEFAULT 0,
  `DXFLaser` TINYINT(1) NOT NULL DEFAULT 0,
  `DontInventoryScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `SaveNest` TINYINT(1) NOT NULL DEFAULT 0,
  `SaveAnestParts` TINYINT(1) NOT NULL DEFAULT 0,
  `Delimiter2` LONGTEXT NULL,
  `Delimiter3` LONGTEXT NULL,
  `Delimiter4` LONGTEXT NULL,
  `Delimiter5` LONGTEXT NULL,
  `LabelInfo1` LONGTEXT NULL,
  `LabelInfo2` LONGTEXT NULL,
  `LabelInfo3` LONGTEXT NULL,
  `LabelInfo4` LONGTEXT NULL,
  `CNCNameSpace1` BIGINT NULL,
  `CNCNameSpace2` BIGINT NULL,
  PRIMARY KEY (`JobGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `LabelCaption` (
  `id` BIGINT NOT NULL AUTO_INCREMENT,
  `PartName` LONGTEXT NULL,
  `PartMaterial` LONGTEXT NULL,
  `Quantity` LONGTEXT NULL,
  `XDIM` LONGTEXT NULL,
  `YDIM` LONGTEXT NULL,
  `ZDIM` LONGTEXT NULL,
  `PartDesc` LONGTEXT NULL,
  `JobInfo1` LONGTEXT NULL,
  `JobInfo2` LONGTEXT NULL,
  `JobInfo3` LONGTEXT NULL,
  `JobInfo4` LONGTEXT NULL,
  `JobInfo5` LONGTEXT NULL,
  `JobInfo6` LONGTEXT NULL,
  `JobInfo7` LONGTEXT NULL,
  `JobInfo8` LONGTEXT NULL,
  `JobInfo9` LONGTEXT NULL,
  `JobInfo10` LONGTEXT NULL,
  `JobInfo11` LONGTEXT NULL,
  `JobInfo12` LONGTEXT NULL,
  `JobInfo13` LONGTEXT NULL,
  `JobInfo14` LONGTEXT NULL,
  `JobInfo15` LONGTEXT NULL,
  `JobInfo16` LONGTEXT NULL,
  PRIMARY KEY (`id`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `Label` (
  `LabelGUID` VARCHAR(64) NOT NULL,
  `JobGUID` LONGTEXT NULL,
  `LabelField1` LONGTEXT NULL,
  `LabelField2` LONGTEXT NULL,
  `LabelField3` LONGTEXT NULL,
  `LabelField4` LONGTEXT NULL,
  `LabelField5` LONGTEXT NULL,
  `LabelField6` LONGTEXT NULL,
  `LabelField7` LONGTEXT NULL,
  `LabelField8` LONGTEXT NULL,
  `LabelField9` LONGTEXT NULL,
  `LabelField10` LONGTEXT NULL,
  PRIMARY KEY (`LabelGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `LimitCheckerResult` (
  `LimitGUID` VARCHAR(64) NOT NULL,
  `CodeFile` LONGTEXT NULL,
  `LineNum` LONGTEXT NULL,
  `Axis` LONGTEXT NULL,
  `EffectiveValue` LONGTEXT NULL,
  `LowerLimit` LONGTEXT NULL,
  `UpperLimit` LONGTEXT NULL,
  PRIMARY KEY (`LimitGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `LogEntry` (
  `LogGUID` VARCHAR(64) NOT NULL,
  `JobGUID` LONGTEXT NULL,
  `LogType` INT NULL,
  `LogDate` DATETIME(3) NULL,
  `LogText` LONGTEXT NULL,
  PRIMARY KEY (`LogGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `MatCrossRef` (
  `CrossRefID` BIGINT NOT NULL AUTO_INCREMENT,
  `MaterialID` BIGINT NULL,
  `PostFile` LONGTEXT NULL,
  `KnowDrawing` LONGTEXT NULL,
  `MatDesc` LONGTEXT NULL,
  PRIMARY KEY (`CrossRefID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `Material` (
  `MaterialID` BIGINT NOT NULL AUTO_INCREMENT,
  `MatDesc` LONGTEXT NULL,
  `MatCode` LONGTEXT NULL,
  `Thickness` LONGTEXT NULL,
  `MinDropOff` LONGTEXT NULL,
  `YDim` LONGTEXT NULL,
  `XDim` LONGTEXT NULL,
  `BridgeWidth` LONGTEXT NULL,
  `EdgeAllowance` LONGTEXT NULL,
  `Rotation` LONGTEXT NULL,
  `Attribute1` LONGTEXT NULL,
  `Attribute2` LONGTEXT NULL,
  `Attribute3` LONGTEXT NULL,
  `Attribute4` LONGTEXT NULL,
  `Attribute5` LONGTEXT NULL,
  `DisableScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `MaterialHandlingCode` LONGTEXT NULL,
  `Deleted` TINYINT(1) NOT NULL DEFAULT 0,
  `LEdgeAllowance` LONGTEXT NULL,
  `REdgeAllowance` LONGTEXT NULL,
  `TEdgeAllowance` LONGTEXT NULL,
  `BEdgeAllowance` LONGTEXT NULL,
  `CutScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `UseScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `InventoryScrap` TINYINT(1) NOT NULL DEFAULT 0,
  `ScrapCutDistFromPart` LONGTEXT NULL,
  `Z0IsTop` TINYINT(1) NOT NULL DEFAULT 0,
  `Cost` LONGTEXT NULL,
  `NestType` LONGTEXT NULL,
  `IrEdgeAllowance` LONGTEXT NULL,
  `JobsPerCart` LONGTEXT NULL,
  `OpenCartThreshold` LONGTEXT NULL,
  `Qty` LONGTEXT NULL,
  `Priority` LONGTEXT NULL,
  `AltMatDecreaseQty` TINYINT(1) NOT NULL DEFAULT 0,
  `ScrapCutDistFromPartY` LONGTEXT NULL,
  `ScrapCutDefinition` INT NULL,
  `MinDropOffY` LONGTEXT NULL,
  `SKOffsetDistance` LONGTEXT NULL,
  `SKXSpacingReal` LONGTEXT NULL,
  `SKYSpacingReal` LONGTEXT NULL,
  `SKEqualSpacing` TINYINT(1) NOT NULL DEFAULT 0,
  `SKXSpacingEQ` LONGTEXT NULL,
  `SKYSpacingEQ` LONGTEXT NULL,
  `SKEnable` TINYINT(1) NOT NULL DEFAULT 0,
  `scrap_overcut` LONGTEXT NULL,
  `InventoryToDiffMat` TINYINT(1) NOT NULL DEFAULT 0,
  `InventoryScrapDiffMat` LONGTEXT NULL,
  `MaterialGUID` LONGTEXT NULL,
  `InventoryToDiffMat_SwapAxis` TINYINT(1) NOT NULL DEFAULT 0,
  `TwoSidedMaterial` TINYINT(1) NOT NULL DEFAULT 0,
  `SecondSideMaterial` LONGTEXT NULL,
  `VeneerMatch` TINYINT(1) NOT NULL DEFAULT 0,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  `Attribute6` LONGTEXT NULL,
  `Attribute7` LONGTEXT NULL,
  `Attribute8` LONGTEXT NULL,
  `Attribute9` LONGTEXT NULL,
  `Attribute10` LONGTEXT NULL,
  `YieldThreshold` LONGTEXT NULL,
  `MaterialType` LONGTEXT NULL,
  `OverSizeScrapSplit` TINYINT(1) NOT NULL DEFAULT 0,
  `MaxX` LONGTEXT NULL,
  `MaxY` LONGTEXT NULL,
  `MinXSplit` LONGTEXT NULL,
  `MinYSplit` LONGTEXT NULL,
  PRIMARY KEY (`MaterialID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `MergedJob` (
  `MergeGUID` VARCHAR(64) NOT NULL,
  `Mergename` LONGTEXT NULL,
  PRIMARY KEY (`MergeGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `MergeList` (
  `ListID` BIGINT NOT NULL AUTO_INCREMENT,
  `MergeGUID` LONGTEXT NULL,
  `JobGUID` LONGTEXT NULL,
  PRIMARY KEY (`ListID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `OutsideLayer` (
  `OutsideLayerGUID` VARCHAR(64) NOT NULL,
  `LayerName` LONGTEXT NULL,
  `Priority` BIGINT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  PRIMARY KEY (`OutsideLayerGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `PartRecord` (
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  `PartGUID` VARCHAR(64) NOT NULL,
  `JobGUID` LONGTEXT NULL,
  `PartName` LONGTEXT NULL,
  `PartMaterial` LONGTEXT NULL,
  `XDim` LONGTEXT NULL,
  `YDim` LONGTEXT NULL,
  `ZDim` LONGTEXT NULL,
  `Qty` LONGTEXT NULL,
  `Description` LONGTEXT NULL,
  `IgnorePanel` TINYINT(1) NOT NULL DEFAULT 0,
  `Backside` LONGTEXT NULL,
  `LabelInfo1` LONGTEXT NULL,
  `LabelInfo2` LONGTEXT NULL,
  `LabelInfo3` LONGTEXT NULL,
  `LabelInfo4` LONGTEXT NULL,
  `CabVisOrCbware` LONGTEXT NULL,
  `ManualOrgin` LONGTEXT NULL,
  `Expansion3` LONGTEXT NULL,
  `Expansion4` LONGTEXT NULL,
  `Expansion5` LONGTEXT NULL,
  `Expansion6` LONGTEXT NULL,
  `Expansion7` LONGTEXT NULL,
  `Expansion8` LONGTEXT NULL,
  `Expansion9` LONGTEXT NULL,
  `Expansion10` LONGTEXT NULL,
  `NumberOfVars` BIGINT NULL,
  `PartType` LONGTEXT NULL,
  `IsAssembly` TINYINT(1) NOT NULL DEFAULT 0,
  `AssemblyGUID` LONGTEXT NULL,
  `DOITFilePrimary` LONGTEXT NULL,
  `DOITFileSEcondary` LONGTEXT NULL,
  `KnowDrawPrim` LONGTEXT NULL,
  `KnowDrawSec` LONGTEXT NULL,
  `PostPrim` LONGTEXT NULL,
  `PostSec` LONGTEXT NULL,
  `RotatePart` TINYINT(1) NOT NULL DEFAULT 0,
  `RotateAngle` INT NULL,
  `PassedPartName` LONGTEXT NULL,
  `PartNum` BIGINT NOT NULL DEFAULT 0,
  `OrginX` LONGTEXT NULL,
  `OrginY` LONGTEXT NULL,
  `OrginZ` LONGTEXT NULL,
  `UseSecKnow` TINYINT(1) NOT NULL DEFAULT 0,
  `UseSecPost` TINYINT(1) NOT NULL DEFAULT 0,
  `UseSecDOIT` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritJobKnw` TINYINT(1) NOT NULL DEFAULT 0,
  `StartPointLong` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritLabelData` TINYINT(1) NOT NULL DEFAULT 0,
  `CNCFileNameComponent` LONGTEXT NULL,
  `InheritPrimDOIT` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritPrimKnow` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritPrimPost` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritSecDOIT` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritSecKnow` TINYINT(1) NOT NULL DEFAULT 0,
  `InheritSecPost` TINYINT(1) NOT NULL DEFAULT 0,
  `times` DATETIME(3) NULL,
  `ShapeDone` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelInfo5` LONGTEXT NULL,
  `LabelInfo6` LONGTEXT NULL,
  `LabelInfo7` LONGTEXT NULL,
  `LabelInfo8` LONGTEXT NULL,
  `MaterialID` BIGINT NULL,
  `NestPartRotation` LONGTEXT NULL,
  `FillerQty` BIGINT NULL,
  `OpenCartControlKey` LONGTEXT NULL,
  `Mirror` TINYINT(1) NOT NULL DEFAULT 0,
  `MirrorType` LONGTEXT NULL,
  `ClusterName` LONGTEXT NULL,
  `ClusterLocationPoint` LONGTEXT NULL,
  `ClusterNormalVector` LONGTEXT NULL,
  `ClusterRotation` LONGTEXT NULL,
  `ClusterExpansion1` LONGTEXT NULL,
  `ClusterExpansion2` LONGTEXT NULL,
  `OutputToSaw` TINYINT(1) NULL,
  `LabelInfo9` LONGTEXT NULL,
  `LabelInfo10` LONGTEXT NULL,
  `LabelInfo11` LONGTEXT NULL,
  `LabelInfo12` LONGTEXT NULL,
  `LabelInfo13` LONGTEXT NULL,
  `LabelInfo14` LONGTEXT NULL,
  `LabelInfo15` LONGTEXT NULL,
  `LabelInfo16` LONGTEXT NULL,
  PRIMARY KEY (`PartGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `ReservedWord` (
  `ID` BIGINT NOT NULL AUTO_INCREMENT,
  `Word` LONGTEXT NULL,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `Scrap` (
  `ScrapID` BIGINT NOT NULL AUTO_INCREMENT,
  `MaterialID` BIGINT NULL,
  `YDim` LONGTEXT NULL,
  `XDim` LONGTEXT NULL,
  `Qty` INT NULL,
  `Priority` INT NULL,
  `Description` LONGTEXT NULL,
  `MaterialCode` LONGTEXT NULL,
  `StockType` LONGTEXT NULL,
  `Cost` LONGTEXT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  `Bin` LONGTEXT NULL,
  `CustomID` LONGTEXT NULL,
  PRIMARY KEY (`ScrapID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `SystemDefault` (
  `SysPrefID` BIGINT NOT NULL AUTO_INCREMENT,
  `AcadLoc` LONGTEXT NULL,
  `ZalrelioLoc` LONGTEXT NULL,
  `KnwDwgDir` LONGTEXT NULL,
  `DOITFileDir` LONGTEXT NULL,
  `GCodeFileDir` LONGTEXT NULL,
  `DefaultSCNDir` LONGTEXT NULL,
  `DefaultDWGDir` LONGTEXT NULL,
  `DefaultDXFDir` LONGTEXT NULL,
  `OutsideNestLayers` LONGTEXT NULL,
  `DOITLayers` LONGTEXT NULL,
  `StartPointShiftLayers` LONGTEXT NULL,
  `M2CPath` LONGTEXT NULL,
  `M2CVersion` LONGTEXT NULL,
  `M2CFullVersion` LONGTEXT NULL,
  `DataBasePath` LONGTEXT NULL,
  `LabelFile` LONGTEXT NULL,
  `SmallArea` LONGTEXT NULL,
  `GCodeExt` LONGTEXT NULL,
  `IsOldFormat` TINYINT(1) NOT NULL DEFAULT 0,
  `ScrapManagement` TINYINT(1) NOT NULL DEFAULT 0,
  `WmfFile` TINYINT(1) NOT NULL DEFAULT 0,
  `RenameLayers` TINYINT(1) NOT NULL DEFAULT 0,
  `MeasurementSystem` INT NULL,
  `DefaultMaterial` LONGTEXT NULL,
  `DefaultInQueue` LONGTEXT NULL,
  `DefaultOutQueue` LONGTEXT NULL,
  `DefaultStaticQueue` LONGTEXT NULL,
  `DefaultQty` INT NULL,
  `NameSpace1` INT NULL,
  `NameSpace2` INT NULL,
  `NameSpace3` INT NULL,
  `NameSpace4` INT NULL,
  `NameSpace5` INT NULL,
  `AxesIdentifier` TINYINT(1) NULL,
  `UseDelimiter` TINYINT(1) NULL,
  `DelimiterStandard` INT NULL,
  `DelimiterOther` LONGTEXT NULL,
  `MatAttrib1` LONGTEXT NULL,
  `MatAttrib2` LONGTEXT NULL,
  `MatAttrib3` LONGTEXT NULL,
  `MatAttrib4` LONGTEXT NULL,
  `MatAttrib5` LONGTEXT NULL,
  `MatAttrib6` LONGTEXT NULL,
  `MatAttrib7` LONGTEXT NULL,
  `MatAttrib8` LONGTEXT NULL,
  `MatAttrib9` LONGTEXT NULL,
  `MatAttrib10` LONGTEXT NULL,
  `TurnOffThoughtBubbleHelp` TINYINT(1) NOT NULL DEFAULT 0,
  `ShapeDoneFolder` LONGTEXT NULL,
  `ShapeDone` TINYINT(1) NOT NULL DEFAULT 0,
  `AutoNestPartsPath` LONGTEXT NULL,
  `OutsideLayerPrefix` TINYINT(1) NOT NULL DEFAULT 0,
  `EnableTiaraSS` TINYINT(1) NOT NULL DEFAULT 0,
  `EnableMaterialHandling` TINYINT(1) NOT NULL DEFAULT 0,
  `EnableGCodeScanning` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultPrinter` LONGTEXT NULL,
  `AutoPrintLimitCheckRpt` TINYINT(1) NOT NULL DEFAULT 0,
  `IncludeDynVars` TINYINT(1) NOT NULL DEFAULT 0,
  `EnablePartPreview` TINYINT(1) NOT NULL DEFAULT 0,
  `MatDescCode` BIGINT NULL,
  `WindowWidth` BIGINT NULL,
  `WindowHeight` BIGINT NULL,
  `lvJobsHeight` BIGINT NULL,
  `dgPartsHeight` BIGINT NULL,
  `SplitContainerDistance` BIGINT NULL,
  `PAGMaterials` BIGINT NULL,
  `ContinuousJobId` TINYINT(1) NOT NULL DEFAULT 0,
  `SubfolderCodeSingleDWGs` TINYINT(1) NOT NULL DEFAULT 0,
  `SubfolderLabels` TINYINT(1) NOT NULL DEFAULT 0,
  `SubfolderNestedDWGS` TINYINT(1) NOT NULL DEFAULT 0,
  `SubfolderReports` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultImpWizard` LONGTEXT NULL,
  `ShowPartProperties` TINYINT(1) NOT NULL DEFAULT 0,
  `TouchNPrintLabel` LONGTEXT NULL,
  `DefMatNewMaterials` LONGTEXT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  `ManagedRecordLocking` TINYINT(1) NOT NULL DEFAULT 0,
  `ShowLimitCheckDialog` TINYINT(1) NOT NULL DEFAULT 0,
  `DefaultMultiPostDir` LONGTEXT NULL,
  `CodeSingleOutput` INT NOT NULL DEFAULT 0,
  `AcadPrinter` LONGTEXT NULL,
  `AcadVersion` INT NOT NULL DEFAULT 0,
  `AddPart_LastPath` LONGTEXT NULL,
  `AddPart_LastType` TINYINT UNSIGNED NOT NULL DEFAULT 0,
  `BatchJobFolderGUID` LONGTEXT NULL,
  `DeletedMaterialId` BIGINT NOT NULL DEFAULT 0,
  `LanguageId` INT NOT NULL DEFAULT 0,
  `FileDia` INT NOT NULL DEFAULT 0,
  `CmdDia` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`SysPrefID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `SysVarChangedEntry` (
  `id` BIGINT NOT NULL AUTO_INCREMENT,
  `JobGUID` LONGTEXT NULL,
  `Description` LONGTEXT NULL,
  `Entry_Date_Time` DATETIME(3) NULL,
  `Status` DECIMAL(18,4) NULL,
  `Color` LONGTEXT NULL,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`id`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `TagVar` (
  `TaggedVarGUID` VARCHAR(64) NOT NULL,
  `PartGUId` LONGTEXT NULL,
  `VarName` LONGTEXT NULL,
  `VarValue` LONGTEXT NULL,
  `VarFormula` LONGTEXT NULL,
  `SortID` BIGINT NOT NULL DEFAULT 0,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`TaggedVarGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `TagVarsTemp` (
  `TaggedVarGUID` VARCHAR(64) NOT NULL,
  `PartGUId` LONGTEXT NULL,
  `VarName` LONGTEXT NULL,
  `VarValue` LONGTEXT NULL,
  `VarFormula` LONGTEXT NULL,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`TaggedVarGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `UserButton` (
  `ButtonsID` BIGINT NOT NULL AUTO_INCREMENT,
  `description` LONGTEXT NULL,
  `path` LONGTEXT NULL,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`ButtonsID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `WizFormat` (
  `FormatID` BIGINT NOT NULL AUTO_INCREMENT,
  `FormatName` LONGTEXT NULL,
  `FormatSpec` LONGTEXT NULL,
  `MaterialFormat` TINYINT(1) NULL,
  `FormatType` BIGINT NULL,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`FormatID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `LabelConfiguration` (
  `PrimGUID` VARCHAR(64) NOT NULL,
  `SingleLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `SheetLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `PartLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `ScrapLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `MaterialLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `JobLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `NcCodeLabelEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `BorderEnabled` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelImage` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelImageDPI` INT NOT NULL DEFAULT 0,
  `LabelPrint` TINYINT(1) NOT NULL DEFAULT 0,
  `LabelPrinter` LONGTEXT NULL,
  `LabelPrinterResolution` LONGTEXT NULL,
  `SheetLabelTemplate` LONGTEXT NULL,
  `NCCodeLabelTemplate` LONGTEXT NULL,
  `MaterialLabelTemplate` LONGTEXT NULL,
  `JobLabelTemplate` LONGTEXT NULL,
  `ScrapLabelTemplate` LONGTEXT NULL,
  `PartLabelTemplate` LONGTEXT NULL,
  `PartLabelNamingScheme` LONGTEXT NULL,
  `ImageFormat` LONGTEXT NULL,
  `Name` LONGTEXT NULL,
  PRIMARY KEY (`PrimGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `XREF_JobRecord_LabelConfiguration` (
  `PrimGUID` VARCHAR(64) NOT NULL,
  `JobGUID` LONGTEXT NULL,
  `ConfigGUID` LONGTEXT NULL,
  `Active` TINYINT(1) NULL,
  `OutputTNP` TINYINT(1) NULL,
  `OutputSaw` TINYINT(1) NULL,
  PRIMARY KEY (`PrimGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `VersionRegistration` (
  `id` INT NOT NULL AUTO_INCREMENT,
  `ProductYear` INT NULL,
  `MajorRevision` INT NULL,
  `Minor` INT NULL,
  `MinorRevision` INT NULL,
  `DateChanged` DATETIME(3) NULL,
  `InitialPopulation` TINYINT(1) NOT NULL DEFAULT 0,
  `Dirty` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`id`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `MultiPostTemplate` (
  `PrimGUID` VARCHAR(64) NOT NULL,
  `JobSettings` TINYINT(1) NOT NULL DEFAULT 0,
  `SystemSettings` TINYINT(1) NOT NULL DEFAULT 0,
  `MaterialSettings` TINYINT(1) NOT NULL DEFAULT 0,
  `PostProcessor` TINYINT(1) NOT NULL DEFAULT 0,
  `NCVarFile` TINYINT(1) NOT NULL DEFAULT 0,
  `Name` LONGTEXT NULL,
  `TemplateFilename` LONGTEXT NULL,
  `JobGUID` LONGTEXT NULL,
  `Active` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`PrimGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `InsideLayer` (
  `InsideLayerGUID` VARCHAR(64) NOT NULL,
  `LayerName` LONGTEXT NULL,
  `Priority` BIGINT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  PRIMARY KEY (`InsideLayerGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `MaterialType` (
  `MaterialTypeGUID` VARCHAR(64) NOT NULL,
  `MaterialTypeName` LONGTEXT NULL,
  PRIMARY KEY (`MaterialTypeGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
  CREATE TABLE IF NOT EXISTS `InterferenceCheckLayers` (
  `LayerGUID` VARCHAR(64) NOT NULL,
  `LayerName` LONGTEXT NULL,
  `RecordLocked` TINYINT(1) NOT NULL DEFAULT 0,
  `LockedBy` LONGTEXT NULL,
  `LockedAtTimeStamp` DATETIME(3) NULL,
  `RowRevision` LONGBLOB NULL,
  PRIMARY KEY (`LayerGUID`)
) ENGINE=InnoDB ROW_FORMAT=DYNAMIC DEFAULT CHARSET=utf8mb4;
END//
DROP PROCEDURE IF EXISTS `f_spCreateStoredProcedures`//
CREATE PROCEDURE `f_spCreateStoredProcedures`()
BEGIN
  SELECT COUNT(*) FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = DATABASE();
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectAll`//
CREATE PROCEDURE `sp_Materials_SelectAll`()
BEGIN
  SELECT * FROM `Material` ORDER BY `MatDesc`;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectAllOrderByMatCode`//
CREATE PROCEDURE `sp_Materials_SelectAllOrderByMatCode`()
BEGIN
  SELECT * FROM `Material` ORDER BY `MatCode`;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectAllOrderByMatID`//
CREATE PROCEDURE `sp_Materials_SelectAllOrderByMatID`()
BEGIN
  SELECT * FROM `Material` ORDER BY `MaterialID`;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectAll_Short`//
CREATE PROCEDURE `sp_Materials_SelectAll_Short`()
BEGIN
  SELECT `MatCode` AS `MatCode`, `MatDesc` AS `MatDesc`, `MaterialID` AS `MaterialID`, `Thickness` AS `Thickness` FROM `Material` ORDER BY `MatDesc`;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectAllOrderByMatCode_Short`//
CREATE PROCEDURE `sp_Materials_SelectAllOrderByMatCode_Short`()
BEGIN
  SELECT `MaterialID` AS `MaterialID`, `MatDesc` AS `MatDesc`, `MatCode` AS `MatCode`, `Thickness` AS `Thickness` FROM `Material` ORDER BY `MatCode`;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectAllOrderByMatID_Short`//
CREATE PROCEDURE `sp_Materials_SelectAllOrderByMatID_Short`()
BEGIN
  SELECT `MatCode` AS `MatCode`, `MatDesc` AS `MatDesc`, `MaterialID` AS `MaterialID`, `Thickness` AS `Thickness` FROM `Material` ORDER BY `MaterialID`;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectRowByMatCode`//
CREATE PROCEDURE `sp_Materials_SelectRowByMatCode`(IN p_MatCode LONGTEXT)
BEGIN
  SELECT * FROM `Material` WHERE `MatCode` = p_MatCode;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectRow`//
CREATE PROCEDURE `sp_Materials_SelectRow`(IN p_MaterialID BIGINT)
BEGIN
  SELECT * FROM `Material` WHERE `MaterialID` = p_MaterialID;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectRowByMatID`//
CREATE PROCEDURE `sp_Materials_SelectRowByMatID`(IN p_MaterialID BIGINT)
BEGIN
  SELECT * FROM `Material` WHERE `MaterialID` = p_MaterialID;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectFirstMaterial`//
CREATE PROCEDURE `sp_Materials_SelectFirstMaterial`()
BEGIN
  SELECT * FROM `Material` ORDER BY `MaterialID`;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_GetIDFromCode`//
CREATE PROCEDURE `sp_Materials_GetIDFromCode`(IN p_MatCode LONGTEXT)
BEGIN
  SELECT `MaterialID` FROM `Material` WHERE `MatCode` = p_MatCode;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_GetIDFromDesc`//
CREATE PROCEDURE `sp_Materials_GetIDFromDesc`(IN p_MatDesc LONGTEXT)
BEGIN
  SELECT `MaterialID` FROM `Material` WHERE `MatDesc` = p_MatDesc;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_DoesMatExistFromDesc`//
CREATE PROCEDURE `sp_Materials_DoesMatExistFromDesc`(IN p_MatDesc LONGTEXT)
BEGIN
  SELECT `MaterialID` FROM `Material` WHERE `MatDesc` = p_MatDesc;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_Insert`//
CREATE PROCEDURE `sp_Materials_Insert`(IN p_MatDesc LONGTEXT, IN p_MatCode LONGTEXT, IN p_Thickness LONGTEXT, IN p_MinDropOff LONGTEXT, IN p_YDim LONGTEXT, IN p_XDim LONGTEXT, IN p_BridgeWidth LONGTEXT, IN p_EdgeAllowance LONGTEXT, IN p_Rotation LONGTEXT, IN p_Attribute1 LONGTEXT, IN p_Attribute2 LONGTEXT, IN p_Attribute3 LONGTEXT, IN p_Attribute4 LONGTEXT, IN p_Attribute5 LONGTEXT, IN p_DisableScrap TINYINT(1), IN p_MaterialHandlingCode LONGTEXT, IN p_Deleted TINYINT(1), IN p_LEdgeAllowance LONGTEXT, IN p_REdgeAllowance LONGTEXT, IN p_TEdgeAllowance LONGTEXT, IN p_BEdgeAllowance LONGTEXT, IN p_CutScrap TINYINT(1), IN p_UseScrap TINYINT(1), IN p_InventoryScrap TINYINT(1), IN p_ScrapCutDistFromPart LONGTEXT, IN p_Z0IsTop TINYINT(1), IN p_Cost LONGTEXT, IN p_NestType LONGTEXT, IN p_IrEdgeAllowance LONGTEXT, IN p_JobsPerCart LONGTEXT, IN p_OpenCartThreshold LONGTEXT, IN p_Qty LONGTEXT, IN p_Priority LONGTEXT, IN p_AltMatDecreaseQty TINYINT(1), IN p_ScrapCutDistFromPartY LONGTEXT, IN p_ScrapCutDefinition INT, IN p_MinDropOffY LONGTEXT, IN p_SKOffsetDistance LONGTEXT, IN p_SKXSpacingReal LONGTEXT, IN p_SKYSpacingReal LONGTEXT, IN p_SKEqualSpacing TINYINT(1), IN p_SKXSpacingEQ LONGTEXT, IN p_SKYSpacingEQ LONGTEXT, IN p_SKEnable TINYINT(1), IN p_scrap_overcut LONGTEXT, IN p_InventoryToDiffMat TINYINT(1), IN p_InventoryScrapDiffMat LONGTEXT, IN p_MaterialGUID LONGTEXT, IN p_InventoryToDiffMat_SwapAxis TINYINT(1), IN p_TwoSidedMaterial TINYINT(1), IN p_SecondSideMaterial LONGTEXT, IN p_VeneerMatch TINYINT(1), IN p_RecordLocked TINYINT(1), IN p_Attribute6 LONGTEXT, IN p_Attribute7 LONGTEXT, IN p_Attribute8 LONGTEXT, IN p_Attribute9 LONGTEXT, IN p_Attribute10 LONGTEXT, IN p_YieldThreshold LONGTEXT, IN p_MaterialType LONGTEXT, IN p_OverSizeScrapSplit TINYINT(1), IN p_MaxX LONGTEXT, IN p_MaxY LONGTEXT, IN p_MinXSplit LONGTEXT, IN p_MinYSplit LONGTEXT)
BEGIN
  INSERT INTO `Material` (`MatDesc`, `MatCode`, `Thickness`, `MinDropOff`, `YDim`, `XDim`, `BridgeWidth`, `EdgeAllowance`, `Rotation`, `Attribute1`, `Attribute2`, `Attribute3`, `Attribute4`, `Attribute5`, `DisableScrap`, `MaterialHandlingCode`, `Deleted`, `LEdgeAllowance`, `REdgeAllowance`, `TEdgeAllowance`, `BEdgeAllowance`, `CutScrap`, `UseScrap`, `InventoryScrap`, `ScrapCutDistFromPart`, `Z0IsTop`, `Cost`, `NestType`, `IrEdgeAllowance`, `JobsPerCart`, `OpenCartThreshold`, `Qty`, `Priority`, `AltMatDecreaseQty`, `ScrapCutDistFromPartY`, `ScrapCutDefinition`, `MinDropOffY`, `SKOffsetDistance`, `SKXSpacingReal`, `SKYSpacingReal`, `SKEqualSpacing`, `SKXSpacingEQ`, `SKYSpacingEQ`, `SKEnable`, `scrap_overcut`, `InventoryToDiffMat`, `InventoryScrapDiffMat`, `MaterialGUID`, `InventoryToDiffMat_SwapAxis`, `TwoSidedMaterial`, `SecondSideMaterial`, `VeneerMatch`, `RecordLocked`, `Attribute6`, `Attribute7`, `Attribute8`, `Attribute9`, `Attribute10`, `YieldThreshold`, `MaterialType`, `OverSizeScrapSplit`, `MaxX`, `MaxY`, `MinXSplit`, `MinYSplit`) VALUES (p_MatDesc, p_MatCode, p_Thickness, p_MinDropOff, p_YDim, p_XDim, p_BridgeWidth, p_EdgeAllowance, p_Rotation, p_Attribute1, p_Attribute2, p_Attribute3, p_Attribute4, p_Attribute5, COALESCE(p_DisableScrap, 0), p_MaterialHandlingCode, COALESCE(p_Deleted, 0), p_LEdgeAllowance, p_REdgeAllowance, p_TEdgeAllowance, p_BEdgeAllowance, COALESCE(p_CutScrap, 0), COALESCE(p_UseScrap, 0), COALESCE(p_InventoryScrap, 0), p_ScrapCutDistFromPart, COALESCE(p_Z0IsTop, 0), p_Cost, p_NestType, p_IrEdgeAllowance, p_JobsPerCart, p_OpenCartThreshold, p_Qty, p_Priority, COALESCE(p_AltMatDecreaseQty, 0), p_ScrapCutDistFromPartY, p_ScrapCutDefinition, p_MinDropOffY, p_SKOffsetDistance, p_SKXSpacingReal, p_SKYSpacingReal, COALESCE(p_SKEqualSpacing, 0), p_SKXSpacingEQ, p_SKYSpacingEQ, COALESCE(p_SKEnable, 0), p_scrap_overcut, COALESCE(p_InventoryToDiffMat, 0), p_InventoryScrapDiffMat, p_MaterialGUID, COALESCE(p_InventoryToDiffMat_SwapAxis, 0), COALESCE(p_TwoSidedMaterial, 0), p_SecondSideMaterial, COALESCE(p_VeneerMatch, 0), COALESCE(p_RecordLocked, 0), p_Attribute6, p_Attribute7, p_Attribute8, p_Attribute9, p_Attribute10, p_YieldThreshold, p_MaterialType, COALESCE(p_OverSizeScrapSplit, 0), p_MaxX, p_MaxY, p_MinXSplit, p_MinYSplit);
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_Insert`//
CREATE PROCEDURE `sp_Scrap_Insert`(IN p_MaterialID BIGINT, IN p_YDim LONGTEXT, IN p_XDim LONGTEXT, IN p_Qty INT, IN p_Priority INT, IN p_Description LONGTEXT, IN p_MaterialCode LONGTEXT, IN p_StockType LONGTEXT, IN p_Cost LONGTEXT, IN p_RecordLocked TINYINT(1), IN p_Bin LONGTEXT, IN p_CustomID LONGTEXT)
BEGIN
  INSERT INTO `Scrap` (`MaterialID`, `YDim`, `XDim`, `Qty`, `Priority`, `Description`, `MaterialCode`, `StockType`, `Cost`, `RecordLocked`, `Bin`, `CustomID`) VALUES (p_MaterialID, p_YDim, p_XDim, p_Qty, p_Priority, p_Description, p_MaterialCode, p_StockType, p_Cost, COALESCE(p_RecordLocked, 0), p_Bin, p_CustomID);
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_Insert_Return_ScrapID`//
CREATE PROCEDURE `sp_Scrap_Insert_Return_ScrapID`(IN p_MaterialID BIGINT, IN p_YDim LONGTEXT, IN p_XDim LONGTEXT, IN p_Qty INT, IN p_Priority INT, IN p_Description LONGTEXT, IN p_MaterialCode LONGTEXT, IN p_StockType LONGTEXT, IN p_Cost LONGTEXT, IN p_RecordLocked TINYINT(1), IN p_Bin LONGTEXT, IN p_CustomID LONGTEXT)
BEGIN
  INSERT INTO `Scrap` (`MaterialID`, `YDim`, `XDim`, `Qty`, `Priority`, `Description`, `MaterialCode`, `StockType`, `Cost`, `RecordLocked`, `Bin`, `CustomID`) VALUES (p_MaterialID, p_YDim, p_XDim, p_Qty, p_Priority, p_Description, p_MaterialCode, p_StockType, p_Cost, COALESCE(p_RecordLocked, 0), p_Bin, p_CustomID); SELECT LAST_INSERT_ID();
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_SelectAllByMaterialID`//
CREATE PROCEDURE `sp_Scrap_SelectAllByMaterialID`(IN p_MaterialID BIGINT)
BEGIN
  SELECT * FROM `Scrap` WHERE `MaterialID` = p_MaterialID ORDER BY `ScrapID`;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_SelectAllByMaterialCode`//
CREATE PROCEDURE `sp_Scrap_SelectAllByMaterialCode`(IN p_MaterialCode LONGTEXT)
BEGIN
  SELECT * FROM `Scrap` WHERE `MaterialCode` = p_MaterialCode ORDER BY `ScrapID`;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_ClearLocks`//
CREATE PROCEDURE `sp_Scrap_ClearLocks`(IN p_LockedBy LONGTEXT)
BEGIN
  UPDATE `Scrap` SET `RecordLocked` = 0, `LockedBy` = NULL WHERE `LockedBy` = p_LockedBy;
END//
DROP PROCEDURE IF EXISTS `spInsertJobRecord`//
CREATE PROCEDURE `spInsertJobRecord`(IN p_JobGUID LONGTEXT, IN p_FolderGUID LONGTEXT, IN p_JobName LONGTEXT, IN p_RowHeader LONGTEXT, IN p_Mac2CodeVersion LONGTEXT, IN p_NumOfDynamicVars BIGINT, IN p_PrimaryDrawing LONGTEXT, IN p_PrimaryPost LONGTEXT, IN p_SecondaryDrawing LONGTEXT, IN p_SecondaryPost LONGTEXT, IN p_DOITFile LONGTEXT, IN p_empty LONGTEXT, IN p_PrintNest TINYINT(1), IN p_PrintSingleParts TINYINT(1), IN p_PartNameRecNum TINYINT(1), IN p_MeasurementSystem INT, IN p_NCCodeExtension LONGTEXT, IN p_PrimaryDrawingScrap TINYINT(1), IN p_SecondaryDrawingScrap TINYINT(1), IN p_DefaultACADPrinter LONGTEXT, IN p_DefaultMaterial LONGTEXT, IN p_DateCreated DATETIME(3), IN p_DateUpdated DATETIME(3), IN p_DefaultQty BIGINT, IN p_NameSpace1 BIGINT, IN p_NameSpace2 BIGINT, IN p_NameSpace3 BIGINT, IN p_NameSpace4 BIGINT, IN p_NameSpace5 BIGINT, IN p_Imported TINYINT(1), IN p_DXFLaser TINYINT(1), IN p_DontInventoryScrap TINYINT(1), IN p_SaveNest TINYINT(1), IN p_SaveAnestParts TINYINT(1), IN p_Delimiter2 LONGTEXT, IN p_Delimiter3 LONGTEXT, IN p_Delimiter4 LONGTEXT, IN p_Delimiter5 LONGTEXT, IN p_LabelInfo1 LONGTEXT, IN p_LabelInfo2 LONGTEXT, IN p_LabelInfo3 LONGTEXT, IN p_LabelInfo4 LONGTEXT, IN p_CNCNameSpace1 BIGINT, IN p_CNCNameSpace2 BIGINT, IN p_CNCNameSpace3 BIGINT, IN p_CNCNameSpace4 BIGINT, IN p_CNCNameSpace5 BIGINT, IN p_JobDescription LONGTEXT, IN p_SPCNCNameSpace1 BIGINT, IN p_SPCNCNameSpace2 BIGINT, IN p_SPCNCNameSpace3 BIGINT, IN p_SPCNCNameSpace4 BIGINT, IN p_SPCNCNameSpace5 BIGINT, IN p_UsePrimaryKnowDrawing TINYINT(1), IN p_UsePrimaryPost TINYINT(1), IN p_Template TINYINT(1), IN p_SaveGeometry TINYINT(1), IN p_RepeatedLayout TINYINT(1), IN p_QtyPrintLabel TINYINT(1), IN p_PrintSingleBarCode TINYINT(1), IN p_UseAnestDefaults TINYINT(1), IN p_SecondShiftName LONGTEXT, IN p_PackingDirection BIGINT, IN p_NestingStart LONGTEXT, IN p_LabelParts TINYINT(1), IN p_LabelRepParts TINYINT(1), IN p_LabelTextSize LONGTEXT, IN p_SummaryReport TINYINT(1), IN p_SummaryTextSize LONGTEXT, IN p_Accuracy BIGINT, IN p_FileFormat LONGTEXT, IN p_ShapeDone TINYINT(1), IN p_SheetOrgin BIGINT, IN p_PartShapeDone TINYINT(1), IN p_SheetNumberPersist TINYINT(1), IN p_PrintJobReports TINYINT(1), IN p_StartPointLong TINYINT(1), IN p_Bridge TINYINT(1), IN p_BridgeWidth DECIMAL(18,4), IN p_MinCornerOffset DECIMAL(18,4), IN p_MinAngle DECIMAL(18,4), IN p_MinBridgePerPart BIGINT, IN p_CodeAsSinglePart TINYINT(1), IN p_NestPart TINYINT(1), IN p_CommonLine TINYINT(1), IN p_NestAndCodeSinglePart TINYINT(1), IN p_RenameLayers TINYINT(1), IN p_SmallArea DECIMAL(18,4), IN p_SequenceSort BIGINT, IN p_CreateSummaryReport TINYINT(1), IN p_DefaultFillerQty BIGINT, IN p_IsIrregularPart TINYINT(1), IN p_HasBacksidePart TINYINT(1), IN p_LabelInfo5 LONGTEXT, IN p_LabelInfo6 LONGTEXT, IN p_LabelInfo7 LONGTEXT, IN p_LabelInfo8 LONGTEXT, IN p_AssemblyUseMasterSettings TINYINT(1), IN p_NestHorzSpacing LONGTEXT, IN p_NestVertSpacing LONGTEXT, IN p_NestLayoutsPerRow LONGTEXT, IN p_NestSummaryLocation LONGTEXT, IN p_NestSummaryLength LONGTEXT, IN p_BacksideNesting TINYINT(1), IN p_OpenCartControlCBOKey LONGTEXT, IN p_AssemblyLabelsInheritSetting BIGINT, IN p_IsPartMultiplierEnabled TINYINT(1), IN p_PartMultiplier INT, IN p_DisplayPoint INT, IN p_IsTextDisplayLongEdge TINYINT(1), IN p_IsTextDisplayPartRotation TINYINT(1), IN p_IsTextDisplayReduceScale TINYINT(1), IN p_ToleranceAngle DECIMAL(18,4), IN p_LengthScaleFactor DECIMAL(18,4), IN p_WidthScaleFactor DECIMAL(18,4), IN p_AutoScaleFactor DECIMAL(18,4), IN p_HorizontalOnly TINYINT(1), IN p_ClusterName LONGTEXT, IN p_ClusterLocationPoint LONGTEXT, IN p_ClusterNormalVector LONGTEXT, IN p_ClusterRotation LONGTEXT, IN p_ClusterExpansion1 LONGTEXT, IN p_ClusterExpansion2 LONGTEXT, IN p_ClusterParts BIGINT, IN p_RecordLocked TINYINT(1), IN p_TNPOutputConfig LONGTEXT, IN p_SPCSmallPartZone BIGINT, IN p_SPCPercentExtension DECIMAL(18,4), IN p_AccNDec INT, IN p_BridgeOverride LONGTEXT, IN p_ClusterBridge DECIMAL(18,4), IN p_ForceSquare INT, IN p_FlattenSpline INT, IN p_PIPNoCutLayer LONGTEXT, IN p_NestHeaderTextHeight DECIMAL(18,4), IN p_PrintNestPDF TINYINT(1), IN p_PrintSinglePDF TINYINT(1), IN p_PrintMaterialUsagePDF TINYINT(1), IN p_CombinePDFs INT, IN p_PinTrimAmount LONGTEXT, IN p_PIPEnabled INT, IN p_PIPArea DECIMAL(18,4), IN p_PIPLayer LONGTEXT, IN p_PIPXMin DECIMAL(18,4), IN p_PIPYMin DECIMAL(18,4), IN p_PlotDirection INT, IN p_GeometryScale DECIMAL(18,4), IN p_SinglePrefix LONGTEXT, IN p_SingleSuffix LONGTEXT, IN p_SmallDimension DECIMAL(18,4), IN p_StartPointOverride LONGTEXT, IN p_SingleEdgeAllowance INT, IN p_SingleSummaryReport TINYINT(1), IN p_EnableCutterBridge TINYINT(1), IN p_SmallPartEdgeOffset DECIMAL(18,4), IN p_StaydownPIPBridging INT, IN p_SMXArea DECIMAL(18,4), IN p_SMXDimension DECIMAL(18,4), IN p_FillerPackingControl TINYINT(1), IN p_SKMinimumX DECIMAL(18,4), IN p_SKMinimumY DECIMAL(18,4), IN p_SKCutoffControl TINYINT(1), IN p_PinTrimAmountX LONGTEXT, IN p_EnableMaterialTypeStacking TINYINT(1), IN p_BridgeRadius DECIMAL(18,4), IN p_ISMLArea DECIMAL(18,4), IN p_ISMLDimension DECIMAL(18,4), IN p_ISMXArea DECIMAL(18,4), IN p_ISMXDimension DECIMAL(18,4), IN p_RenameInsideLayers TINYINT(1), IN p_LabelInfo9 LONGTEXT, IN p_LabelInfo10 LONGTEXT, IN p_LabelInfo11 LONGTEXT, IN p_LabelInfo12 LONGTEXT, IN p_LabelInfo13 LONGTEXT, IN p_LabelInfo14 LONGTEXT, IN p_LabelInfo15 LONGTEXT, IN p_LabelInfo16 LONGTEXT, IN p_CreateFMAFile TINYINT(1), IN p_NestMode INT, IN p_StockDisplayFilter INT, IN p_EnableNestingTaskSummary TINYINT(1))
BEGIN
  INSERT INTO `JobRecord` (`JobGUID`, `FolderGUID`, `JobName`, `RowHeader`, `Mac2CodeVersion`, `NumOfDynamicVars`, `PrimaryDrawing`, `PrimaryPost`, `SecondaryDrawing`, `SecondaryPost`, `DOITFile`, `empty`, `PrintNest`, `PrintSingleParts`, `PartNameRecNum`, `MeasurementSystem`, `NCCodeExtension`, `PrimaryDrawingScrap`, `SecondaryDrawingScrap`, `DefaultACADPrinter`, `DefaultMaterial`, `DateCreated`, `DateUpdated`, `DefaultQty`, `NameSpace1`, `NameSpace2`, `NameSpace3`, `NameSpace4`, `NameSpace5`, `Imported`, `DXFLaser`, `DontInventoryScrap`, `SaveNest`, `SaveAnestParts`, `Delimiter2`, `Delimiter3`, `Delimiter4`, `Delimiter5`, `LabelInfo1`, `LabelInfo2`, `LabelInfo3`, `LabelInfo4`, `CNCNameSpace1`, `CNCNameSpace2`, `CNCNameSpace3`, `CNCNameSpace4`, `CNCNameSpace5`, `JobDescription`, `SPCNCNameSpace1`, `SPCNCNameSpace2`, `SPCNCNameSpace3`, `SPCNCNameSpace4`, `SPCNCNameSpace5`, `UsePrimaryKnowDrawing`, `UsePrimaryPost`, `Template`, `SaveGeometry`, `RepeatedLayout`, `QtyPrintLabel`, `PrintSingleBarCode`, `UseAnestDefaults`, `SecondShiftName`, `PackingDirection`, `NestingStart`, `LabelParts`, `LabelRepParts`, `LabelTextSize`, `SummaryReport`, `SummaryTextSize`, `Accuracy`, `FileFormat`, `ShapeDone`, `SheetOrgin`, `PartShapeDone`, `SheetNumberPersist`, `PrintJobReports`, `StartPointLong`, `Bridge`, `BridgeWidth`, `MinCornerOffset`, `MinAngle`, `MinBridgePerPart`, `CodeAsSinglePart`, `NestPart`, `CommonLine`, `NestAndCodeSinglePart`, `RenameLayers`, `SmallArea`, `SequenceSort`, `CreateSummaryReport`, `DefaultFillerQty`, `IsIrregularPart`, `HasBacksidePart`, `LabelInfo5`, `LabelInfo6`, `LabelInfo7`, `LabelInfo8`, `AssemblyUseMasterSettings`, `NestHorzSpacing`, `NestVertSpacing`, `NestLayoutsPerRow`, `NestSummaryLocation`, `NestSummaryLength`, `BacksideNesting`, `OpenCartControlCBOKey`, `AssemblyLabelsInheritSetting`, `IsPartMultiplierEnabled`, `PartMultiplier`, `DisplayPoint`, `IsTextDisplayLongEdge`, `IsTextDisplayPartRotation`, `IsTextDisplayReduceScale`, `ToleranceAngle`, `LengthScaleFactor`, `WidthScaleFactor`, `AutoScaleFactor`, `HorizontalOnly`, `ClusterName`, `ClusterLocationPoint`, `ClusterNormalVector`, `ClusterRotation`, `ClusterExpansion1`, `ClusterExpansion2`, `ClusterParts`, `RecordLocked`, `TNPOutputConfig`, `SPCSmallPartZone`, `SPCPercentExtension`, `AccNDec`, `BridgeOverride`, `ClusterBridge`, `ForceSquare`, `FlattenSpline`, `PIPNoCutLayer`, `NestHeaderTextHeight`, `PrintNestPDF`, `PrintSinglePDF`, `PrintMaterialUsagePDF`, `CombinePDFs`, `PinTrimAmount`, `PIPEnabled`, `PIPArea`, `PIPLayer`, `PIPXMin`, `PIPYMin`, `PlotDirection`, `GeometryScale`, `SinglePrefix`, `SingleSuffix`, `SmallDimension`, `StartPointOverride`, `SingleEdgeAllowance`, `SingleSummaryReport`, `EnableCutterBridge`, `SmallPartEdgeOffset`, `StaydownPIPBridging`, `SMXArea`, `SMXDimension`, `FillerPackingControl`, `SKMinimumX`, `SKMinimumY`, `SKCutoffControl`, `PinTrimAmountX`, `EnableMaterialTypeStacking`, `BridgeRadius`, `ISMLArea`, `ISMLDimension`, `ISMXArea`, `ISMXDimension`, `RenameInsideLayers`, `LabelInfo9`, `LabelInfo10`, `LabelInfo11`, `LabelInfo12`, `LabelInfo13`, `LabelInfo14`, `LabelInfo15`, `LabelInfo16`, `CreateFMAFile`, `NestMode`, `StockDisplayFilter`, `EnableNestingTaskSummary`) VALUES (p_JobGUID, p_FolderGUID, p_JobName, p_RowHeader, p_Mac2CodeVersion, p_NumOfDynamicVars, p_PrimaryDrawing, p_PrimaryPost, p_SecondaryDrawing, p_SecondaryPost, p_DOITFile, p_empty, COALESCE(p_PrintNest, 0), COALESCE(p_PrintSingleParts, 0), COALESCE(p_PartNameRecNum, 0), p_MeasurementSystem, p_NCCodeExtension, COALESCE(p_PrimaryDrawingScrap, 0), COALESCE(p_SecondaryDrawingScrap, 0), p_DefaultACADPrinter, p_DefaultMaterial, p_DateCreated, p_DateUpdated, p_DefaultQty, p_NameSpace1, p_NameSpace2, p_NameSpace3, p_NameSpace4, p_NameSpace5, COALESCE(p_Imported, 0), COALESCE(p_DXFLaser, 0), COALESCE(p_DontInventoryScrap, 0), COALESCE(p_SaveNest, 0), COALESCE(p_SaveAnestParts, 0), p_Delimiter2, p_Delimiter3, p_Delimiter4, p_Delimiter5, p_LabelInfo1, p_LabelInfo2, p_LabelInfo3, p_LabelInfo4, p_CNCNameSpace1, p_CNCNameSpace2, p_CNCNameSpace3, p_CNCNameSpace4, p_CNCNameSpace5, p_JobDescription, p_SPCNCNameSpace1, p_SPCNCNameSpace2, p_SPCNCNameSpace3, p_SPCNCNameSpace4, p_SPCNCNameSpace5, COALESCE(p_UsePrimaryKnowDrawing, 0), COALESCE(p_UsePrimaryPost, 0), COALESCE(p_Template, 0), COALESCE(p_SaveGeometry, 0), COALESCE(p_RepeatedLayout, 0), COALESCE(p_QtyPrintLabel, 0), COALESCE(p_PrintSingleBarCode, 0), COALESCE(p_UseAnestDefaults, 0), p_SecondShiftName, p_PackingDirection, p_NestingStart, COALESCE(p_LabelParts, 0), COALESCE(p_LabelRepParts, 0), p_LabelTextSize, COALESCE(p_SummaryReport, 0), p_SummaryTextSize, p_Accuracy, p_FileFormat, COALESCE(p_ShapeDone, 0), p_SheetOrgin, COALESCE(p_PartShapeDone, 0), COALESCE(p_SheetNumberPersist, 0), COALESCE(p_PrintJobReports, 0), COALESCE(p_StartPointLong, 0), COALESCE(p_Bridge, 0), p_BridgeWidth, p_MinCornerOffset, p_MinAngle, p_MinBridgePerPart, COALESCE(p_CodeAsSinglePart, 0), COALESCE(p_NestPart, 0), COALESCE(p_CommonLine, 0), COALESCE(p_NestAndCodeSinglePart, 0), COALESCE(p_RenameLayers, 0), p_SmallArea, p_SequenceSort, COALESCE(p_CreateSummaryReport, 0), p_DefaultFillerQty, COALESCE(p_IsIrregularPart, 0), COALESCE(p_HasBacksidePart, 0), p_LabelInfo5, p_LabelInfo6, p_LabelInfo7, p_LabelInfo8, COALESCE(p_AssemblyUseMasterSettings, 0), p_NestHorzSpacing, p_NestVertSpacing, p_NestLayoutsPerRow, p_NestSummaryLocation, p_NestSummaryLength, COALESCE(p_BacksideNesting, 0), p_OpenCartControlCBOKey, p_AssemblyLabelsInheritSetting, COALESCE(p_IsPartMultiplierEnabled, 0), p_PartMultiplier, p_DisplayPoint, COALESCE(p_IsTextDisplayLongEdge, 0), COALESCE(p_IsTextDisplayPartRotation, 0), COALESCE(p_IsTextDisplayReduceScale, 0), p_ToleranceAngle, p_LengthScaleFactor, p_WidthScaleFactor, p_AutoScaleFactor, COALESCE(p_HorizontalOnly, 0), p_ClusterName, p_ClusterLocationPoint, p_ClusterNormalVector, p_ClusterRotation, p_ClusterExpansion1, p_ClusterExpansion2, p_ClusterParts, COALESCE(p_RecordLocked, 0), p_TNPOutputConfig, p_SPCSmallPartZone, p_SPCPercentExtension, p_AccNDec, p_BridgeOverride, p_ClusterBridge, p_ForceSquare, p_FlattenSpline, p_PIPNoCutLayer, p_NestHeaderTextHeight, COALESCE(p_PrintNestPDF, 0), COALESCE(p_PrintSinglePDF, 0), COALESCE(p_PrintMaterialUsagePDF, 0), p_CombinePDFs, p_PinTrimAmount, p_PIPEnabled, p_PIPArea, p_PIPLayer, p_PIPXMin, p_PIPYMin, p_PlotDirection, p_GeometryScale, p_SinglePrefix, p_SingleSuffix, p_SmallDimension, p_StartPointOverride, p_SingleEdgeAllowance, COALESCE(p_SingleSummaryReport, 0), COALESCE(p_EnableCutterBridge, 0), p_SmallPartEdgeOffset, p_StaydownPIPBridging, p_SMXArea, p_SMXDimension, COALESCE(p_FillerPackingControl, 0), p_SKMinimumX, p_SKMinimumY, COALESCE(p_SKCutoffControl, 0), p_PinTrimAmountX, COALESCE(p_EnableMaterialTypeStacking, 0), p_BridgeRadius, p_ISMLArea, p_ISMLDimension, p_ISMXArea, p_ISMXDimension, p_RenameInsideLayers, p_LabelInfo9, p_LabelInfo10, p_LabelInfo11, p_LabelInfo12, p_LabelInfo13, p_LabelInfo14, p_LabelInfo15, p_LabelInfo16, p_CreateFMAFile, p_NestMode, p_StockDisplayFilter, p_EnableNestingTaskSummary);
END//
DROP PROCEDURE IF EXISTS `spUpdateJobRecord`//
CREATE PROCEDURE `spUpdateJobRecord`(IN p_JobGUID LONGTEXT, IN p_FolderGUID LONGTEXT, IN p_JobName LONGTEXT, IN p_RowHeader LONGTEXT, IN p_Mac2CodeVersion LONGTEXT, IN p_NumOfDynamicVars BIGINT, IN p_PrimaryDrawing LONGTEXT, IN p_PrimaryPost LONGTEXT, IN p_SecondaryDrawing LONGTEXT, IN p_SecondaryPost LONGTEXT, IN p_DOITFile LONGTEXT, IN p_empty LONGTEXT, IN p_PrintNest TINYINT(1), IN p_PrintSingleParts TINYINT(1), IN p_PartNameRecNum TINYINT(1), IN p_MeasurementSystem INT, IN p_NCCodeExtension LONGTEXT, IN p_PrimaryDrawingScrap TINYINT(1), IN p_SecondaryDrawingScrap TINYINT(1), IN p_DefaultACADPrinter LONGTEXT, IN p_DefaultMaterial LONGTEXT, IN p_DateCreated DATETIME(3), IN p_DateUpdated DATETIME(3), IN p_DefaultQty BIGINT, IN p_NameSpace1 BIGINT, IN p_NameSpace2 BIGINT, IN p_NameSpace3 BIGINT, IN p_NameSpace4 BIGINT, IN p_NameSpace5 BIGINT, IN p_Imported TINYINT(1), IN p_DXFLaser TINYINT(1), IN p_DontInventoryScrap TINYINT(1), IN p_SaveNest TINYINT(1), IN p_SaveAnestParts TINYINT(1), IN p_Delimiter2 LONGTEXT, IN p_Delimiter3 LONGTEXT, IN p_Delimiter4 LONGTEXT, IN p_Delimiter5 LONGTEXT, IN p_LabelInfo1 LONGTEXT, IN p_LabelInfo2 LONGTEXT, IN p_LabelInfo3 LONGTEXT, IN p_LabelInfo4 LONGTEXT, IN p_CNCNameSpace1 BIGINT, IN p_CNCNameSpace2 BIGINT, IN p_CNCNameSpace3 BIGINT, IN p_CNCNameSpace4 BIGINT, IN p_CNCNameSpace5 BIGINT, IN p_JobDescription LONGTEXT, IN p_SPCNCNameSpace1 BIGINT, IN p_SPCNCNameSpace2 BIGINT, IN p_SPCNCNameSpace3 BIGINT, IN p_SPCNCNameSpace4 BIGINT, IN p_SPCNCNameSpace5 BIGINT, IN p_UsePrimaryKnowDrawing TINYINT(1), IN p_UsePrimaryPost TINYINT(1), IN p_Template TINYINT(1), IN p_SaveGeometry TINYINT(1), IN p_RepeatedLayout TINYINT(1), IN p_QtyPrintLabel TINYINT(1), IN p_PrintSingleBarCode TINYINT(1), IN p_UseAnestDefaults TINYINT(1), IN p_SecondShiftName LONGTEXT, IN p_PackingDirection BIGINT, IN p_NestingStart LONGTEXT, IN p_LabelParts TINYINT(1), IN p_LabelRepParts TINYINT(1), IN p_LabelTextSize LONGTEXT, IN p_SummaryReport TINYINT(1), IN p_SummaryTextSize LONGTEXT, IN p_Accuracy BIGINT, IN p_FileFormat LONGTEXT, IN p_ShapeDone TINYINT(1), IN p_SheetOrgin BIGINT, IN p_PartShapeDone TINYINT(1), IN p_SheetNumberPersist TINYINT(1), IN p_PrintJobReports TINYINT(1), IN p_StartPointLong TINYINT(1), IN p_Bridge TINYINT(1), IN p_BridgeWidth DECIMAL(18,4), IN p_MinCornerOffset DECIMAL(18,4), IN p_MinAngle DECIMAL(18,4), IN p_MinBridgePerPart BIGINT, IN p_CodeAsSinglePart TINYINT(1), IN p_NestPart TINYINT(1), IN p_CommonLine TINYINT(1), IN p_NestAndCodeSinglePart TINYINT(1), IN p_RenameLayers TINYINT(1), IN p_SmallArea DECIMAL(18,4), IN p_SequenceSort BIGINT, IN p_CreateSummaryReport TINYINT(1), IN p_DefaultFillerQty BIGINT, IN p_IsIrregularPart TINYINT(1), IN p_HasBacksidePart TINYINT(1), IN p_LabelInfo5 LONGTEXT, IN p_LabelInfo6 LONGTEXT, IN p_LabelInfo7 LONGTEXT, IN p_LabelInfo8 LONGTEXT, IN p_AssemblyUseMasterSettings TINYINT(1), IN p_NestHorzSpacing LONGTEXT, IN p_NestVertSpacing LONGTEXT, IN p_NestLayoutsPerRow LONGTEXT, IN p_NestSummaryLocation LONGTEXT, IN p_NestSummaryLength LONGTEXT, IN p_BacksideNesting TINYINT(1), IN p_OpenCartControlCBOKey LONGTEXT, IN p_AssemblyLabelsInheritSetting BIGINT, IN p_IsPartMultiplierEnabled TINYINT(1), IN p_PartMultiplier INT, IN p_DisplayPoint INT, IN p_IsTextDisplayLongEdge TINYINT(1), IN p_IsTextDisplayPartRotation TINYINT(1), IN p_IsTextDisplayReduceScale TINYINT(1), IN p_ToleranceAngle DECIMAL(18,4), IN p_LengthScaleFactor DECIMAL(18,4), IN p_WidthScaleFactor DECIMAL(18,4), IN p_AutoScaleFactor DECIMAL(18,4), IN p_HorizontalOnly TINYINT(1), IN p_ClusterName LONGTEXT, IN p_ClusterLocationPoint LONGTEXT, IN p_ClusterNormalVector LONGTEXT, IN p_ClusterRotation LONGTEXT, IN p_ClusterExpansion1 LONGTEXT, IN p_ClusterExpansion2 LONGTEXT, IN p_ClusterParts BIGINT, IN p_TNPOutputConfig LONGTEXT, IN p_SPCSmallPartZone BIGINT, IN p_SPCPercentExtension DECIMAL(18,4), IN p_AccNDec INT, IN p_BridgeOverride LONGTEXT, IN p_ClusterBridge DECIMAL(18,4), IN p_ForceSquare INT, IN p_FlattenSpline INT, IN p_PIPNoCutLayer LONGTEXT, IN p_NestHeaderTextHeight DECIMAL(18,4), IN p_PrintNestPDF TINYINT(1), IN p_PrintSinglePDF TINYINT(1), IN p_PrintMaterialUsagePDF TINYINT(1), IN p_CombinePDFs INT, IN p_PinTrimAmount LONGTEXT, IN p_PIPEnabled INT, IN p_PIPArea DECIMAL(18,4), IN p_PIPLayer LONGTEXT, IN p_PIPXMin DECIMAL(18,4), IN p_PIPYMin DECIMAL(18,4), IN p_PlotDirection INT, IN p_GeometryScale DECIMAL(18,4), IN p_SinglePrefix LONGTEXT, IN p_SingleSuffix LONGTEXT, IN p_SmallDimension DECIMAL(18,4), IN p_StartPointOverride LONGTEXT, IN p_SingleEdgeAllowance INT, IN p_SingleSummaryReport TINYINT(1), IN p_EnableCutterBridge TINYINT(1), IN p_SmallPartEdgeOffset DECIMAL(18,4), IN p_StaydownPIPBridging INT, IN p_SMXArea DECIMAL(18,4), IN p_SMXDimension DECIMAL(18,4), IN p_FillerPackingControl TINYINT(1), IN p_SKMinimumX DECIMAL(18,4), IN p_SKMinimumY DECIMAL(18,4), IN p_SKCutoffControl TINYINT(1), IN p_PinTrimAmountX LONGTEXT, IN p_EnableMaterialTypeStacking TINYINT(1), IN p_BridgeRadius DECIMAL(18,4), IN p_ISMLArea DECIMAL(18,4), IN p_ISMLDimension DECIMAL(18,4), IN p_ISMXArea DECIMAL(18,4), IN p_ISMXDimension DECIMAL(18,4), IN p_RenameInsideLayers TINYINT(1), IN p_LabelInfo9 LONGTEXT, IN p_LabelInfo10 LONGTEXT, IN p_LabelInfo11 LONGTEXT, IN p_LabelInfo12 LONGTEXT, IN p_LabelInfo13 LONGTEXT, IN p_LabelInfo14 LONGTEXT, IN p_LabelInfo15 LONGTEXT, IN p_LabelInfo16 LONGTEXT, IN p_CreateFMAFile TINYINT(1), IN p_NestMode INT, IN p_StockDisplayFilter INT, IN p_EnableNestingTaskSummary TINYINT(1))
BEGIN
  UPDATE `JobRecord` SET `FolderGUID` = p_FolderGUID, `JobName` = p_JobName, `RowHeader` = p_RowHeader, `Mac2CodeVersion` = p_Mac2CodeVersion, `NumOfDynamicVars` = p_NumOfDynamicVars, `PrimaryDrawing` = p_PrimaryDrawing, `PrimaryPost` = p_PrimaryPost, `SecondaryDrawing` = p_SecondaryDrawing, `SecondaryPost` = p_SecondaryPost, `DOITFile` = p_DOITFile, `empty` = p_empty, `PrintNest` = COALESCE(p_PrintNest, 0), `PrintSingleParts` = COALESCE(p_PrintSingleParts, 0), `PartNameRecNum` = COALESCE(p_PartNameRecNum, 0), `MeasurementSystem` = p_MeasurementSystem, `NCCodeExtension` = p_NCCodeExtension, `PrimaryDrawingScrap` = COALESCE(p_PrimaryDrawingScrap, 0), `SecondaryDrawingScrap` = COALESCE(p_SecondaryDrawingScrap, 0), `DefaultACADPrinter` = p_DefaultACADPrinter, `DefaultMaterial` = p_DefaultMaterial, `DateCreated` = p_DateCreated, `DateUpdated` = p_DateUpdated, `DefaultQty` = p_DefaultQty, `NameSpace1` = p_NameSpace1, `NameSpace2` = p_NameSpace2, `NameSpace3` = p_NameSpace3, `NameSpace4` = p_NameSpace4, `NameSpace5` = p_NameSpace5, `Imported` = COALESCE(p_Imported, 0), `DXFLaser` = COALESCE(p_DXFLaser, 0), `DontInventoryScrap` = COALESCE(p_DontInventoryScrap, 0), `SaveNest` = COALESCE(p_SaveNest, 0), `SaveAnestParts` = COALESCE(p_SaveAnestParts, 0), `Delimiter2` = p_Delimiter2, `Delimiter3` = p_Delimiter3, `Delimiter4` = p_Delimiter4, `Delimiter5` = p_Delimiter5, `LabelInfo1` = p_LabelInfo1, `LabelInfo2` = p_LabelInfo2, `LabelInfo3` = p_LabelInfo3, `LabelInfo4` = p_LabelInfo4, `CNCNameSpace1` = p_CNCNameSpace1, `CNCNameSpace2` = p_CNCNameSpace2, `CNCNameSpace3` = p_CNCNameSpace3, `CNCNameSpace4` = p_CNCNameSpace4, `CNCNameSpace5` = p_CNCNameSpace5, `JobDescription` = p_JobDescription, `SPCNCNameSpace1` = p_SPCNCNameSpace1, `SPCNCNameSpace2` = p_SPCNCNameSpace2, `SPCNCNameSpace3` = p_SPCNCNameSpace3, `SPCNCNameSpace4` = p_SPCNCNameSpace4, `SPCNCNameSpace5` = p_SPCNCNameSpace5, `UsePrimaryKnowDrawing` = COALESCE(p_UsePrimaryKnowDrawing, 0), `UsePrimaryPost` = COALESCE(p_UsePrimaryPost, 0), `Template` = COALESCE(p_Template, 0), `SaveGeometry` = COALESCE(p_SaveGeometry, 0), `RepeatedLayout` = COALESCE(p_RepeatedLayout, 0), `QtyPrintLabel` = COALESCE(p_QtyPrintLabel, 0), `PrintSingleBarCode` = COALESCE(p_PrintSingleBarCode, 0), `UseAnestDefaults` = COALESCE(p_UseAnestDefaults, 0), `SecondShiftName` = p_SecondShiftName, `PackingDirection` = p_PackingDirection, `NestingStart` = p_NestingStart, `LabelParts` = COALESCE(p_LabelParts, 0), `LabelRepParts` = COALESCE(p_LabelRepParts, 0), `LabelTextSize` = p_LabelTextSize, `SummaryReport` = COALESCE(p_SummaryReport, 0), `SummaryTextSize` = p_SummaryTextSize, `Accuracy` = p_Accuracy, `FileFormat` = p_FileFormat, `ShapeDone` = COALESCE(p_ShapeDone, 0), `SheetOrgin` = p_SheetOrgin, `PartShapeDone` = COALESCE(p_PartShapeDone, 0), `SheetNumberPersist` = COALESCE(p_SheetNumberPersist, 0), `PrintJobReports` = COALESCE(p_PrintJobReports, 0), `StartPointLong` = COALESCE(p_StartPointLong, 0), `Bridge` = COALESCE(p_Bridge, 0), `BridgeWidth` = p_BridgeWidth, `MinCornerOffset` = p_MinCornerOffset, `MinAngle` = p_MinAngle, `MinBridgePerPart` = p_MinBridgePerPart, `CodeAsSinglePart` = COALESCE(p_CodeAsSinglePart, 0), `NestPart` = COALESCE(p_NestPart, 0), `CommonLine` = COALESCE(p_CommonLine, 0), `NestAndCodeSinglePart` = COALESCE(p_NestAndCodeSinglePart, 0), `RenameLayers` = COALESCE(p_RenameLayers, 0), `SmallArea` = p_SmallArea, `SequenceSort` = p_SequenceSort, `CreateSummaryReport` = COALESCE(p_CreateSummaryReport, 0), `DefaultFillerQty` = p_DefaultFillerQty, `IsIrregularPart` = COALESCE(p_IsIrregularPart, 0), `HasBacksidePart` = COALESCE(p_HasBacksidePart, 0), `LabelInfo5` = p_LabelInfo5, `LabelInfo6` = p_LabelInfo6, `LabelInfo7` = p_LabelInfo7, `LabelInfo8` = p_LabelInfo8, `AssemblyUseMasterSettings` = COALESCE(p_AssemblyUseMasterSettings, 0), `NestHorzSpacing` = p_NestHorzSpacing, `NestVertSpacing` = p_NestVertSpacing, `NestLayoutsPerRow` = p_NestLayoutsPerRow, `NestSummaryLocation` = p_NestSummaryLocation, `NestSummaryLength` = p_NestSummaryLength, `BacksideNesting` = COALESCE(p_BacksideNesting, 0), `OpenCartControlCBOKey` = p_OpenCartControlCBOKey, `AssemblyLabelsInheritSetting` = p_AssemblyLabelsInheritSetting, `IsPartMultiplierEnabled` = COALESCE(p_IsPartMultiplierEnabled, 0), `PartMultiplier` = p_PartMultiplier, `DisplayPoint` = p_DisplayPoint, `IsTextDisplayLongEdge` = COALESCE(p_IsTextDisplayLongEdge, 0), `IsTextDisplayPartRotation` = COALESCE(p_IsTextDisplayPartRotation, 0), `IsTextDisplayReduceScale` = COALESCE(p_IsTextDisplayReduceScale, 0), `ToleranceAngle` = p_ToleranceAngle, `LengthScaleFactor` = p_LengthScaleFactor, `WidthScaleFactor` = p_WidthScaleFactor, `AutoScaleFactor` = p_AutoScaleFactor, `HorizontalOnly` = COALESCE(p_HorizontalOnly, 0), `ClusterName` = p_ClusterName, `ClusterLocationPoint` = p_ClusterLocationPoint, `ClusterNormalVector` = p_ClusterNormalVector, `ClusterRotation` = p_ClusterRotation, `ClusterExpansion1` = p_ClusterExpansion1, `ClusterExpansion2` = p_ClusterExpansion2, `ClusterParts` = p_ClusterParts, `TNPOutputConfig` = p_TNPOutputConfig, `SPCSmallPartZone` = p_SPCSmallPartZone, `SPCPercentExtension` = p_SPCPercentExtension, `AccNDec` = p_AccNDec, `BridgeOverride` = p_BridgeOverride, `ClusterBridge` = p_ClusterBridge, `ForceSquare` = p_ForceSquare, `FlattenSpline` = p_FlattenSpline, `PIPNoCutLayer` = p_PIPNoCutLayer, `NestHeaderTextHeight` = p_NestHeaderTextHeight, `PrintNestPDF` = COALESCE(p_PrintNestPDF, 0), `PrintSinglePDF` = COALESCE(p_PrintSinglePDF, 0), `PrintMaterialUsagePDF` = COALESCE(p_PrintMaterialUsagePDF, 0), `CombinePDFs` = p_CombinePDFs, `PinTrimAmount` = p_PinTrimAmount, `PIPEnabled` = p_PIPEnabled, `PIPArea` = p_PIPArea, `PIPLayer` = p_PIPLayer, `PIPXMin` = p_PIPXMin, `PIPYMin` = p_PIPYMin, `PlotDirection` = p_PlotDirection, `GeometryScale` = p_GeometryScale, `SinglePrefix` = p_SinglePrefix, `SingleSuffix` = p_SingleSuffix, `SmallDimension` = p_SmallDimension, `StartPointOverride` = p_StartPointOverride, `SingleEdgeAllowance` = p_SingleEdgeAllowance, `SingleSummaryReport` = COALESCE(p_SingleSummaryReport, 0), `EnableCutterBridge` = COALESCE(p_EnableCutterBridge, 0), `SmallPartEdgeOffset` = p_SmallPartEdgeOffset, `StaydownPIPBridging` = p_StaydownPIPBridging, `SMXArea` = p_SMXArea, `SMXDimension` = p_SMXDimension, `FillerPackingControl` = COALESCE(p_FillerPackingControl, 0), `SKMinimumX` = p_SKMinimumX, `SKMinimumY` = p_SKMinimumY, `SKCutoffControl` = COALESCE(p_SKCutoffControl, 0), `PinTrimAmountX` = p_PinTrimAmountX, `EnableMaterialTypeStacking` = COALESCE(p_EnableMaterialTypeStacking, 0), `BridgeRadius` = p_BridgeRadius, `ISMLArea` = p_ISMLArea, `ISMLDimension` = p_ISMLDimension, `ISMXArea` = p_ISMXArea, `ISMXDimension` = p_ISMXDimension, `RenameInsideLayers` = p_RenameInsideLayers, `LabelInfo9` = p_LabelInfo9, `LabelInfo10` = p_LabelInfo10, `LabelInfo11` = p_LabelInfo11, `LabelInfo12` = p_LabelInfo12, `LabelInfo13` = p_LabelInfo13, `LabelInfo14` = p_LabelInfo14, `LabelInfo15` = p_LabelInfo15, `LabelInfo16` = p_LabelInfo16, `CreateFMAFile` = p_CreateFMAFile, `NestMode` = p_NestMode, `StockDisplayFilter` = p_StockDisplayFilter, `EnableNestingTaskSummary` = p_EnableNestingTaskSummary WHERE `JobGUID` = p_JobGUID;
END//
DROP PROCEDURE IF EXISTS `spGetJobRecords`//
CREATE PROCEDURE `spGetJobRecords`()
BEGIN
  SELECT `JobGUID` AS `JobGUID`, `FolderGUID` AS `FolderGUID`, `JobName` AS `JobName`, `RowHeader` AS `RowHeader`, `Mac2CodeVersion` AS `Mac2CodeVersion`, `NumOfDynamicVars` AS `NumOfDynamicVars`, `PrimaryDrawing` AS `PrimaryDrawing`, `PrimaryPost` AS `PrimaryPost`, `SecondaryDrawing` AS `SecondaryDrawing`, `SecondaryPost` AS `SecondaryPost`, `DOITFile` AS `DOITFile`, `empty` AS `empty`, `PrintNest` AS `PrintNest`, `PrintSingleParts` AS `PrintSingleParts`, `PartNameRecNum` AS `PartNameRecNum`, `MeasurementSystem` AS `MeasurementSystem`, `NCCodeExtension` AS `NCCodeExtension`, `PrimaryDrawingScrap` AS `PrimaryDrawingScrap`, `SecondaryDrawingScrap` AS `SecondaryDrawingScrap`, `DefaultACADPrinter` AS `DefaultACADPrinter`, `DefaultMaterial` AS `DefaultMaterial`, `DateCreated` AS `DateCreated`, `DateUpdated` AS `DateUpdated`, `DefaultQty` AS `DefaultQty`, `NameSpace1` AS `NameSpace1`, `NameSpace2` AS `NameSpace2`, `NameSpace3` AS `NameSpace3`, `NameSpace4` AS `NameSpace4`, `NameSpace5` AS `NameSpace5`, `Imported` AS `Imported`, `DXFLaser` AS `DXFLaser`, `DontInventoryScrap` AS `DontInventoryScrap`, `SaveNest` AS `SaveNest`, `SaveAnestParts` AS `SaveAnestParts`, `Delimiter2` AS `Delimiter2`, `Delimiter3` AS `Delimiter3`, `Delimiter4` AS `Delimiter4`, `Delimiter5` AS `Delimiter5`, `LabelInfo1` AS `LabelInfo1`, `LabelInfo2` AS `LabelInfo2`, `LabelInfo3` AS `LabelInfo3`, `LabelInfo4` AS `LabelInfo4`, `CNCNameSpace1` AS `CNCNameSpace1`, `CNCNameSpace2` AS `CNCNameSpace2`, `CNCNameSpace3` AS `CNCNameSpace3`, `CNCNameSpace4` AS `CNCNameSpace4`, `CNCNameSpace5` AS `CNCNameSpace5`, `JobDescription` AS `JobDescription`, `SPCNCNameSpace1` AS `SPCNCNameSpace1`, `SPCNCNameSpace2` AS `SPCNCNameSpace2`, `SPCNCNameSpace3` AS `SPCNCNameSpace3`, `SPCNCNameSpace4` AS `SPCNCNameSpace4`, `SPCNCNameSpace5` AS `SPCNCNameSpace5`, `UsePrimaryKnowDrawing` AS `UsePrimaryKnowDrawing`, `UsePrimaryPost` AS `UsePrimaryPost`, `Template` AS `Template`, `SaveGeometry` AS `SaveGeometry`, `RepeatedLayout` AS `RepeatedLayout`, `QtyPrintLabel` AS `QtyPrintLabel`, `PrintSingleBarCode` AS `PrintSingleBarCode`, `UseAnestDefaults` AS `UseAnestDefaults`, `SecondShiftName` AS `SecondShiftName`, `PackingDirection` AS `PackingDirection`, `NestingStart` AS `NestingStart`, `LabelParts` AS `LabelParts`, `LabelRepParts` AS `LabelRepParts`, `LabelTextSize` AS `LabelTextSize`, `SummaryReport` AS `SummaryReport`, `SummaryTextSize` AS `SummaryTextSize`, `Accuracy` AS `Accuracy`, `FileFormat` AS `FileFormat`, `ShapeDone` AS `ShapeDone`, `SheetOrgin` AS `SheetOrgin`, `PartShapeDone` AS `PartShapeDone`, `SheetNumberPersist` AS `SheetNumberPersist`, `PrintJobReports` AS `PrintJobReports`, `StartPointLong` AS `StartPointLong`, `Bridge` AS `Bridge`, `BridgeWidth` AS `BridgeWidth`, `MinCornerOffset` AS `MinCornerOffset`, `MinAngle` AS `MinAngle`, `MinBridgePerPart` AS `MinBridgePerPart`, `CodeAsSinglePart` AS `CodeAsSinglePart`, `NestPart` AS `NestPart`, `CommonLine` AS `CommonLine`, `NestAndCodeSinglePart` AS `NestAndCodeSinglePart`, `RenameLayers` AS `RenameLayers`, `SmallArea` AS `SmallArea`, `SequenceSort` AS `SequenceSort`, `CreateSummaryReport` AS `CreateSummaryReport`, `DefaultFillerQty` AS `DefaultFillerQty`, `IsIrregularPart` AS `IsIrregularPart`, `HasBacksidePart` AS `HasBacksidePart`, `LabelInfo5` AS `LabelInfo5`, `LabelInfo6` AS `LabelInfo6`, `LabelInfo7` AS `LabelInfo7`, `LabelInfo8` AS `LabelInfo8`, `AssemblyUseMasterSettings` AS `AssemblyUseMasterSettings`, `NestHorzSpacing` AS `NestHorzSpacing`, `NestVertSpacing` AS `NestVertSpacing`, `NestLayoutsPerRow` AS `NestLayoutsPerRow`, `NestSummaryLocation` AS `NestSummaryLocation`, `NestSummaryLength` AS `NestSummaryLength`, `OpenCartControlCBOKey` AS `OpenCartControlCBOKey`, `BacksideNesting` AS `BacksideNesting`, `AssemblyLabelsInheritSetting` AS `AssemblyLabelsInheritSetting`, `IsPartMultiplierEnabled` AS `IsPartMultiplierEnabled`, `PartMultiplier` AS `PartMultiplier`, `DisplayPoint` AS `DisplayPoint`, `IsTextDisplayLongEdge` AS `IsTextDisplayLongEdge`, `IsTextDisplayPartRotation` AS `IsTextDisplayPartRotation`, `IsTextDisplayReduceScale` AS `IsTextDisplayReduceScale`, `ToleranceAngle` AS `ToleranceAngle`, `LengthScaleFactor` AS `LengthScaleFactor`, `WidthScaleFactor` AS `WidthScaleFactor`, `AutoScaleFactor` AS `AutoScaleFactor`, `HorizontalOnly` AS `HorizontalOnly`, `ClusterName` AS `ClusterName`, `ClusterLocationPoint` AS `ClusterLocationPoint`, `ClusterNormalVector` AS `ClusterNormalVector`, `ClusterRotation` AS `ClusterRotation`, `ClusterExpansion1` AS `ClusterExpansion1`, `ClusterExpansion2` AS `ClusterExpansion2` FROM `JobRecord` ORDER BY `JobName`;
END//
DROP PROCEDURE IF EXISTS `sp_JobRecord_SelectRow`//
CREATE PROCEDURE `sp_JobRecord_SelectRow`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT * FROM `JobRecord` WHERE `JobGUID` = p_JobGUID;
END//
DROP PROCEDURE IF EXISTS `sp_JobRecord_SelectRow_and_Lock`//
CREATE PROCEDURE `sp_JobRecord_SelectRow_and_Lock`(IN p_JobGUID LONGTEXT, IN p_LockedBy LONGTEXT)
BEGIN
  UPDATE `JobRecord` SET `RecordLocked` = 1, `LockedBy` = p_LockedBy, `LockedAtTimeStamp` = NOW() WHERE `JobGUID` = p_JobGUID AND (`RecordLocked` = 0 OR `LockedBy` IS NULL OR `LockedBy` = p_LockedBy); SELECT * FROM `JobRecord` WHERE `JobGUID` = p_JobGUID AND `RecordLocked` = 1 AND `LockedBy` = p_LockedBy;
END//
DROP PROCEDURE IF EXISTS `sp_JobRecord_ClearLocks`//
CREATE PROCEDURE `sp_JobRecord_ClearLocks`(IN p_LockedBy LONGTEXT)
BEGIN
  UPDATE `JobRecord` SET `RecordLocked` = 0, `LockedBy` = NULL WHERE `LockedBy` = p_LockedBy;
END//
DROP PROCEDURE IF EXISTS `sp_JobRecord_Clear_Specific_Lock`//
CREATE PROCEDURE `sp_JobRecord_Clear_Specific_Lock`(IN p_JobGUID LONGTEXT)
BEGIN
  UPDATE `JobRecord` SET `RecordLocked` = 0, `LockedBy` = NULL WHERE `JobGUID` = p_JobGUID;
END//
DROP PROCEDURE IF EXISTS `sp_JobRecord_Get_All_Locked_Rows_Not_Yours`//
CREATE PROCEDURE `sp_JobRecord_Get_All_Locked_Rows_Not_Yours`(IN p_LockedBy LONGTEXT)
BEGIN
  SELECT `JobGUID` FROM `JobRecord` WHERE `RecordLocked` = 1 AND `LockedBy` <> p_LockedBy;
END//
DROP PROCEDURE IF EXISTS `sp_PartRecord_Insert`//
CREATE PROCEDURE `sp_PartRecord_Insert`(IN p_PartGUID LONGTEXT, IN p_JobGUID LONGTEXT, IN p_PartName LONGTEXT, IN p_PartMaterial LONGTEXT, IN p_XDim LONGTEXT, IN p_YDim LONGTEXT, IN p_ZDim LONGTEXT, IN p_Qty LONGTEXT, IN p_Description LONGTEXT, IN p_IgnorePanel TINYINT(1), IN p_Backside LONGTEXT, IN p_LabelInfo1 LONGTEXT, IN p_LabelInfo2 LONGTEXT, IN p_LabelInfo3 LONGTEXT, IN p_LabelInfo4 LONGTEXT, IN p_CabVisOrCbware LONGTEXT, IN p_ManualOrgin LONGTEXT, IN p_Expansion3 LONGTEXT, IN p_Expansion4 LONGTEXT, IN p_Expansion5 LONGTEXT, IN p_Expansion6 LONGTEXT, IN p_Expansion7 LONGTEXT, IN p_Expansion8 LONGTEXT, IN p_Expansion9 LONGTEXT, IN p_Expansion10 LONGTEXT, IN p_NumberOfVars BIGINT, IN p_PartType LONGTEXT, IN p_IsAssembly TINYINT(1), IN p_AssemblyGUID LONGTEXT, IN p_DOITFilePrimary LONGTEXT, IN p_DOITFileSEcondary LONGTEXT, IN p_KnowDrawPrim LONGTEXT, IN p_KnowDrawSec LONGTEXT, IN p_PostPrim LONGTEXT, IN p_PostSec LONGTEXT, IN p_RotatePart TINYINT(1), IN p_RotateAngle INT, IN p_PassedPartName LONGTEXT, IN p_PartNum BIGINT, IN p_OrginX LONGTEXT, IN p_OrginY LONGTEXT, IN p_OrginZ LONGTEXT, IN p_UseSecKnow TINYINT(1), IN p_UseSecPost TINYINT(1), IN p_UseSecDOIT TINYINT(1), IN p_InheritJobKnw TINYINT(1), IN p_StartPointLong TINYINT(1), IN p_InheritLabelData TINYINT(1), IN p_CNCFileNameComponent LONGTEXT, IN p_InheritPrimDOIT TINYINT(1), IN p_InheritPrimKnow TINYINT(1), IN p_InheritPrimPost TINYINT(1), IN p_InheritSecDOIT TINYINT(1), IN p_InheritSecKnow TINYINT(1), IN p_InheritSecPost TINYINT(1), IN p_times DATETIME(3), IN p_ShapeDone TINYINT(1), IN p_LabelInfo5 LONGTEXT, IN p_LabelInfo6 LONGTEXT, IN p_LabelInfo7 LONGTEXT, IN p_LabelInfo8 LONGTEXT, IN p_MaterialID BIGINT, IN p_NestPartRotation LONGTEXT, IN p_FillerQty BIGINT, IN p_OpenCartControlKey LONGTEXT, IN p_Mirror TINYINT(1), IN p_MirrorType LONGTEXT, IN p_ClusterName LONGTEXT, IN p_ClusterLocationPoint LONGTEXT, IN p_ClusterNormalVector LONGTEXT, IN p_ClusterRotation LONGTEXT, IN p_ClusterExpansion1 LONGTEXT, IN p_ClusterExpansion2 LONGTEXT, IN p_OutputToSaw TINYINT(1), IN p_LabelInfo9 LONGTEXT, IN p_LabelInfo10 LONGTEXT, IN p_LabelInfo11 LONGTEXT, IN p_LabelInfo12 LONGTEXT, IN p_LabelInfo13 LONGTEXT, IN p_LabelInfo14 LONGTEXT, IN p_LabelInfo15 LONGTEXT, IN p_LabelInfo16 LONGTEXT)
BEGIN
  INSERT INTO `PartRecord` (`PartGUID`, `JobGUID`, `PartName`, `PartMaterial`, `XDim`, `YDim`, `ZDim`, `Qty`, `Description`, `IgnorePanel`, `Backside`, `LabelInfo1`, `LabelInfo2`, `LabelInfo3`, `LabelInfo4`, `CabVisOrCbware`, `ManualOrgin`, `Expansion3`, `Expansion4`, `Expansion5`, `Expansion6`, `Expansion7`, `Expansion8`, `Expansion9`, `Expansion10`, `NumberOfVars`, `PartType`, `IsAssembly`, `AssemblyGUID`, `DOITFilePrimary`, `DOITFileSEcondary`, `KnowDrawPrim`, `KnowDrawSec`, `PostPrim`, `PostSec`, `RotatePart`, `RotateAngle`, `PassedPartName`, `PartNum`, `OrginX`, `OrginY`, `OrginZ`, `UseSecKnow`, `UseSecPost`, `UseSecDOIT`, `InheritJobKnw`, `StartPointLong`, `InheritLabelData`, `CNCFileNameComponent`, `InheritPrimDOIT`, `InheritPrimKnow`, `InheritPrimPost`, `InheritSecDOIT`, `InheritSecKnow`, `InheritSecPost`, `times`, `ShapeDone`, `LabelInfo5`, `LabelInfo6`, `LabelInfo7`, `LabelInfo8`, `MaterialID`, `NestPartRotation`, `FillerQty`, `OpenCartControlKey`, `Mirror`, `MirrorType`, `ClusterName`, `ClusterLocationPoint`, `ClusterNormalVector`, `ClusterRotation`, `ClusterExpansion1`, `ClusterExpansion2`, `OutputToSaw`, `LabelInfo9`, `LabelInfo10`, `LabelInfo11`, `LabelInfo12`, `LabelInfo13`, `LabelInfo14`, `LabelInfo15`, `LabelInfo16`) VALUES (p_PartGUID, p_JobGUID, p_PartName, p_PartMaterial, p_XDim, p_YDim, p_ZDim, p_Qty, p_Description, COALESCE(p_IgnorePanel, 0), p_Backside, p_LabelInfo1, p_LabelInfo2, p_LabelInfo3, p_LabelInfo4, p_CabVisOrCbware, p_ManualOrgin, p_Expansion3, p_Expansion4, p_Expansion5, p_Expansion6, p_Expansion7, p_Expansion8, p_Expansion9, p_Expansion10, p_NumberOfVars, p_PartType, COALESCE(p_IsAssembly, 0), p_AssemblyGUID, p_DOITFilePrimary, p_DOITFileSEcondary, p_KnowDrawPrim, p_KnowDrawSec, p_PostPrim, p_PostSec, COALESCE(p_RotatePart, 0), p_RotateAngle, p_PassedPartName, COALESCE(p_PartNum, 0), p_OrginX, p_OrginY, p_OrginZ, COALESCE(p_UseSecKnow, 0), COALESCE(p_UseSecPost, 0), COALESCE(p_UseSecDOIT, 0), COALESCE(p_InheritJobKnw, 0), COALESCE(p_StartPointLong, 0), COALESCE(p_InheritLabelData, 0), p_CNCFileNameComponent, COALESCE(p_InheritPrimDOIT, 0), COALESCE(p_InheritPrimKnow, 0), COALESCE(p_InheritPrimPost, 0), COALESCE(p_InheritSecDOIT, 0), COALESCE(p_InheritSecKnow, 0), COALESCE(p_InheritSecPost, 0), p_times, COALESCE(p_ShapeDone, 0), p_LabelInfo5, p_LabelInfo6, p_LabelInfo7, p_LabelInfo8, p_MaterialID, p_NestPartRotation, p_FillerQty, p_OpenCartControlKey, COALESCE(p_Mirror, 0), p_MirrorType, p_ClusterName, p_ClusterLocationPoint, p_ClusterNormalVector, p_ClusterRotation, p_ClusterExpansion1, p_ClusterExpansion2, p_OutputToSaw, p_LabelInfo9, p_LabelInfo10, p_LabelInfo11, p_LabelInfo12, p_LabelInfo13, p_LabelInfo14, p_LabelInfo15, p_LabelInfo16);
END//
DROP PROCEDURE IF EXISTS `sp_PartRecord_SelectAll_By_Job`//
CREATE PROCEDURE `sp_PartRecord_SelectAll_By_Job`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT * FROM `PartRecord` WHERE `JobGUID` = p_JobGUID ORDER BY `PartNum`;
END//
DROP PROCEDURE IF EXISTS `sp_DynVars_Get_By_Job`//
CREATE PROCEDURE `sp_DynVars_Get_By_Job`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT * FROM `DynVar` WHERE `JobGUID` = p_JobGUID ORDER BY `SortID`;
END//
DROP PROCEDURE IF EXISTS `sp_DynVars_GetByJobAndName`//
CREATE PROCEDURE `sp_DynVars_GetByJobAndName`(IN p_JobGUID LONGTEXT, IN p_DynVarName LONGTEXT)
BEGIN
  SELECT * FROM `DynVar` WHERE `JobGUID` = p_JobGUID AND `DynVarName` = p_DynVarName;
END//
DROP PROCEDURE IF EXISTS `spInsertDynVars`//
CREATE PROCEDURE `spInsertDynVars`(IN p_DynGUID LONGTEXT, IN p_JobGUID LONGTEXT, IN p_DynVarName LONGTEXT, IN p_VarValue LONGTEXT)
BEGIN
  INSERT INTO `DynVar` (`DynGUID`, `JobGUID`, `DynVarName`, `VarValue`) VALUES (p_DynGUID, p_JobGUID, p_DynVarName, p_VarValue);
END//
DROP PROCEDURE IF EXISTS `spInsertOutsideLayers`//
CREATE PROCEDURE `spInsertOutsideLayers`(IN p_OutsideLayerGUID LONGTEXT, IN p_LayerName LONGTEXT, IN p_Priority BIGINT, IN p_RecordLocked TINYINT(1))
BEGIN
  INSERT INTO `OutsideLayer` (`OutsideLayerGUID`, `LayerName`, `Priority`, `RecordLocked`) VALUES (p_OutsideLayerGUID, p_LayerName, p_Priority, COALESCE(p_RecordLocked, 0));
END//
DROP PROCEDURE IF EXISTS `spInsertInsideLayers`//
CREATE PROCEDURE `spInsertInsideLayers`(IN p_InsideLayerGUID LONGTEXT, IN p_LayerName LONGTEXT, IN p_Priority BIGINT, IN p_RecordLocked TINYINT(1))
BEGIN
  INSERT INTO `InsideLayer` (`InsideLayerGUID`, `LayerName`, `Priority`, `RecordLocked`) VALUES (p_InsideLayerGUID, p_LayerName, p_Priority, COALESCE(p_RecordLocked, 0));
END//
DROP PROCEDURE IF EXISTS `spInsertExcLayer`//
CREATE PROCEDURE `spInsertExcLayer`(IN p_ExcLayerGUID LONGTEXT, IN p_LayerName LONGTEXT, IN p_RecordLocked TINYINT(1))
BEGIN
  INSERT INTO `ExcLayer` (`ExcLayerGUID`, `LayerName`, `RecordLocked`) VALUES (p_ExcLayerGUID, p_LayerName, COALESCE(p_RecordLocked, 0));
END//
DROP PROCEDURE IF EXISTS `sp_OutsideLayers_SelectAll`//
CREATE PROCEDURE `sp_OutsideLayers_SelectAll`()
BEGIN
  SELECT * FROM `OutsideLayer` ORDER BY `Priority`;
END//
DROP PROCEDURE IF EXISTS `spGetInsideLayers`//
CREATE PROCEDURE `spGetInsideLayers`()
BEGIN
  SELECT * FROM `InsideLayer` ORDER BY `Priority`;
END//
DROP PROCEDURE IF EXISTS `spGetExcLayers`//
CREATE PROCEDURE `spGetExcLayers`()
BEGIN
  SELECT * FROM `ExcLayer` ORDER BY `LayerName`;
END//
DROP PROCEDURE IF EXISTS `spInsertTagVars`//
CREATE PROCEDURE `spInsertTagVars`(IN p_TaggedVarGUID LONGTEXT, IN p_PartGUID LONGTEXT, IN p_VarName LONGTEXT, IN p_VarValue LONGTEXT, IN p_VarFormula LONGTEXT)
BEGIN
  INSERT INTO `TagVar` (`TaggedVarGUID`, `PartGUId`, `VarName`, `VarValue`, `VarFormula`) VALUES (p_TaggedVarGUID, p_PartGUID, p_VarName, p_VarValue, p_VarFormula);
END//
DROP PROCEDURE IF EXISTS `sp_TagVars_GetByPartGUID`//
CREATE PROCEDURE `sp_TagVars_GetByPartGUID`(IN p_PartGUID LONGTEXT)
BEGIN
  SELECT * FROM `TagVar` WHERE `PartGUId` = p_PartGUID ORDER BY `SortID`;
END//
DROP PROCEDURE IF EXISTS `sp_TagVars_GetByPartGUIDAndVarName`//
CREATE PROCEDURE `sp_TagVars_GetByPartGUIDAndVarName`(IN p_PartGUID LONGTEXT, IN p_VarName LONGTEXT)
BEGIN
  SELECT * FROM `TagVar` WHERE `PartGUId` = p_PartGUID AND `VarName` = p_VarName ORDER BY `SortID`;
END//
DROP PROCEDURE IF EXISTS `spInsertLabelConfiguration`//
CREATE PROCEDURE `spInsertLabelConfiguration`(IN p_PrimGUID LONGTEXT, IN p_SingleLabelEnabled TINYINT(1), IN p_SheetLabelEnabled TINYINT(1), IN p_PartLabelEnabled TINYINT(1), IN p_JobLabelEnabled TINYINT(1), IN p_NcCodeLabelEnabled TINYINT(1), IN p_ScrapLabelEnabled TINYINT(1), IN p_MaterialLabelEnabled TINYINT(1), IN p_BorderEnabled TINYINT(1), IN p_LabelImage TINYINT(1), IN p_LabelImageDPI INT, IN p_LabelPrint TINYINT(1), IN p_LabelPrinter LONGTEXT, IN p_LabelPrinterResolution LONGTEXT, IN p_SheetLabelTemplate LONGTEXT, IN p_NCCodeLabelTemplate LONGTEXT, IN p_MaterialLabelTemplate LONGTEXT, IN p_JobLabelTemplate LONGTEXT, IN p_ScrapLabelTemplate LONGTEXT, IN p_PartLabelTemplate LONGTEXT, IN p_PartLabelNamingScheme LONGTEXT, IN p_ImageFormat LONGTEXT, IN p_Name LONGTEXT)
BEGIN
  INSERT INTO `LabelConfiguration` (`PrimGUID`, `SingleLabelEnabled`, `SheetLabelEnabled`, `PartLabelEnabled`, `JobLabelEnabled`, `NcCodeLabelEnabled`, `ScrapLabelEnabled`, `MaterialLabelEnabled`, `BorderEnabled`, `LabelImage`, `LabelImageDPI`, `LabelPrint`, `LabelPrinter`, `LabelPrinterResolution`, `SheetLabelTemplate`, `NCCodeLabelTemplate`, `MaterialLabelTemplate`, `JobLabelTemplate`, `ScrapLabelTemplate`, `PartLabelTemplate`, `PartLabelNamingScheme`, `ImageFormat`, `Name`) VALUES (p_PrimGUID, COALESCE(p_SingleLabelEnabled, 0), COALESCE(p_SheetLabelEnabled, 0), COALESCE(p_PartLabelEnabled, 0), COALESCE(p_JobLabelEnabled, 0), COALESCE(p_NcCodeLabelEnabled, 0), COALESCE(p_ScrapLabelEnabled, 0), COALESCE(p_MaterialLabelEnabled, 0), COALESCE(p_BorderEnabled, 0), COALESCE(p_LabelImage, 0), COALESCE(p_LabelImageDPI, 0), COALESCE(p_LabelPrint, 0), p_LabelPrinter, p_LabelPrinterResolution, p_SheetLabelTemplate, p_NCCodeLabelTemplate, p_MaterialLabelTemplate, p_JobLabelTemplate, p_ScrapLabelTemplate, p_PartLabelTemplate, p_PartLabelNamingScheme, p_ImageFormat, p_Name);
END//
DROP PROCEDURE IF EXISTS `spGetLabelConfigurations`//
CREATE PROCEDURE `spGetLabelConfigurations`()
BEGIN
  SELECT * FROM `LabelConfiguration` ORDER BY `Name`;
END//
DROP PROCEDURE IF EXISTS `sp_SelectConfigByName`//
CREATE PROCEDURE `sp_SelectConfigByName`(IN p_Name LONGTEXT)
BEGIN
  SELECT * FROM `LabelConfiguration` WHERE `Name` = p_Name;
END//
DROP PROCEDURE IF EXISTS `spInsertXREF_JobRecord_LabelConfiguration`//
CREATE PROCEDURE `spInsertXREF_JobRecord_LabelConfiguration`(IN p_PrimGUID LONGTEXT, IN p_JobGUID LONGTEXT, IN p_ConfigGUID LONGTEXT, IN p_Active TINYINT(1), IN p_OutputTNP TINYINT(1), IN p_OutputSaw TINYINT(1))
BEGIN
  INSERT INTO `XREF_JobRecord_LabelConfiguration` (`PrimGUID`, `JobGUID`, `ConfigGUID`, `Active`, `OutputTNP`, `OutputSaw`) VALUES (p_PrimGUID, p_JobGUID, p_ConfigGUID, p_Active, p_OutputTNP, p_OutputSaw);
END//
DROP PROCEDURE IF EXISTS `sp_XREF_SelectAssocByJobGUID`//
CREATE PROCEDURE `sp_XREF_SelectAssocByJobGUID`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT * FROM `XREF_JobRecord_LabelConfiguration` WHERE `JobGUID` = p_JobGUID;
END//
DROP PROCEDURE IF EXISTS `sp_XREF_SelectConfigsByJobGUID`//
CREATE PROCEDURE `sp_XREF_SelectConfigsByJobGUID`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT c.* FROM `LabelConfiguration` c JOIN `XREF_JobRecord_LabelConfiguration` x ON x.`ConfigGUID` = c.`PrimGUID` WHERE x.`JobGUID` = p_JobGUID ORDER BY c.`Name`;
END//
DROP PROCEDURE IF EXISTS `sp_XREF_SelectAssocByConfigGUID`//
CREATE PROCEDURE `sp_XREF_SelectAssocByConfigGUID`(IN p_ConfigGUID LONGTEXT)
BEGIN
  SELECT * FROM `XREF_JobRecord_LabelConfiguration` WHERE `ConfigGUID` = p_ConfigGUID;
END//
DROP PROCEDURE IF EXISTS `spUpdateLabelConfiguration`//
CREATE PROCEDURE `spUpdateLabelConfiguration`(IN p_PrimGUID LONGTEXT, IN p_SingleLabelEnabled TINYINT(1), IN p_SheetLabelEnabled TINYINT(1), IN p_PartLabelEnabled TINYINT(1), IN p_JobLabelEnabled TINYINT(1), IN p_NcCodeLabelEnabled TINYINT(1), IN p_ScrapLabelEnabled TINYINT(1), IN p_MaterialLabelEnabled TINYINT(1), IN p_BorderEnabled TINYINT(1), IN p_LabelImage TINYINT(1), IN p_LabelImageDPI INT, IN p_LabelPrint TINYINT(1), IN p_LabelPrinter LONGTEXT, IN p_LabelPrinterResolution LONGTEXT, IN p_SheetLabelTemplate LONGTEXT, IN p_NCCodeLabelTemplate LONGTEXT, IN p_MaterialLabelTemplate LONGTEXT, IN p_JobLabelTemplate LONGTEXT, IN p_ScrapLabelTemplate LONGTEXT, IN p_PartLabelTemplate LONGTEXT, IN p_PartLabelNamingScheme LONGTEXT, IN p_ImageFormat LONGTEXT, IN p_Name LONGTEXT)
BEGIN
  UPDATE `LabelConfiguration` SET `SingleLabelEnabled` = COALESCE(p_SingleLabelEnabled, 0), `SheetLabelEnabled` = COALESCE(p_SheetLabelEnabled, 0), `PartLabelEnabled` = COALESCE(p_PartLabelEnabled, 0), `JobLabelEnabled` = COALESCE(p_JobLabelEnabled, 0), `NcCodeLabelEnabled` = COALESCE(p_NcCodeLabelEnabled, 0), `ScrapLabelEnabled` = COALESCE(p_ScrapLabelEnabled, 0), `MaterialLabelEnabled` = COALESCE(p_MaterialLabelEnabled, 0), `BorderEnabled` = COALESCE(p_BorderEnabled, 0), `LabelImage` = COALESCE(p_LabelImage, 0), `LabelImageDPI` = COALESCE(p_LabelImageDPI, 0), `LabelPrint` = COALESCE(p_LabelPrint, 0), `LabelPrinter` = p_LabelPrinter, `LabelPrinterResolution` = p_LabelPrinterResolution, `SheetLabelTemplate` = p_SheetLabelTemplate, `NCCodeLabelTemplate` = p_NCCodeLabelTemplate, `MaterialLabelTemplate` = p_MaterialLabelTemplate, `JobLabelTemplate` = p_JobLabelTemplate, `ScrapLabelTemplate` = p_ScrapLabelTemplate, `PartLabelTemplate` = p_PartLabelTemplate, `PartLabelNamingScheme` = p_PartLabelNamingScheme, `ImageFormat` = p_ImageFormat, `Name` = p_Name WHERE `PrimGUID` = p_PrimGUID;
END//
DROP PROCEDURE IF EXISTS `spDeleteLabelConfiguration`//
CREATE PROCEDURE `spDeleteLabelConfiguration`(IN p_primGUID LONGTEXT)
BEGIN
  DELETE FROM `LabelConfiguration` WHERE `PrimGUID` = p_primGUID;
END//
DROP PROCEDURE IF EXISTS `sp_LabelConfiguration_GetConfigByConfigGUID`//
CREATE PROCEDURE `sp_LabelConfiguration_GetConfigByConfigGUID`(IN p_PrimGUID LONGTEXT)
BEGIN
  SELECT * FROM `LabelConfiguration` WHERE `PrimGUID` = p_PrimGUID;
END//
DROP PROCEDURE IF EXISTS `spDeleteXREF_JobRecord_LabelConfiguration`//
CREATE PROCEDURE `spDeleteXREF_JobRecord_LabelConfiguration`(IN p_primGUID LONGTEXT)
BEGIN
  DELETE FROM `XREF_JobRecord_LabelConfiguration` WHERE `PrimGUID` = p_primGUID;
END//
DROP PROCEDURE IF EXISTS `spUpdateXREF_JobRecord_LabelConfiguration`//
CREATE PROCEDURE `spUpdateXREF_JobRecord_LabelConfiguration`(IN p_PrimGUID LONGTEXT, IN p_JobGUID LONGTEXT, IN p_ConfigGUID LONGTEXT, IN p_Active TINYINT(1), IN p_OutputTNP TINYINT(1), IN p_OutputSaw TINYINT(1))
BEGIN
  UPDATE `XREF_JobRecord_LabelConfiguration` SET `JobGUID` = p_JobGUID, `ConfigGUID` = p_ConfigGUID, `Active` = p_Active, `OutputTNP` = p_OutputTNP, `OutputSaw` = p_OutputSaw WHERE `PrimGUID` = p_PrimGUID;
END//
DROP PROCEDURE IF EXISTS `sp_XREF_DeleteAllAssocByConfigGUID`//
CREATE PROCEDURE `sp_XREF_DeleteAllAssocByConfigGUID`(IN p_ConfigGUID LONGTEXT)
BEGIN
  DELETE FROM `XREF_JobRecord_LabelConfiguration` WHERE `ConfigGUID` = p_ConfigGUID;
END//
DROP PROCEDURE IF EXISTS `spGetMultiPostTemplate`//
CREATE PROCEDURE `spGetMultiPostTemplate`()
BEGIN
  SELECT * FROM `MultiPostTemplate` ORDER BY `Name`;
END//
DROP PROCEDURE IF EXISTS `sp_MultiPostTemplate_SelectAll_By_Job`//
CREATE PROCEDURE `sp_MultiPostTemplate_SelectAll_By_Job`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT * FROM `MultiPostTemplate` WHERE `JobGUID` = p_JobGUID ORDER BY `Name`;
END//
DROP PROCEDURE IF EXISTS `spInsertMultiPostTemplate`//
CREATE PROCEDURE `spInsertMultiPostTemplate`(IN p_PrimGUID LONGTEXT, IN p_JobSettings TINYINT(1), IN p_SystemSettings TINYINT(1), IN p_MaterialSettings TINYINT(1), IN p_PostProcessor TINYINT(1), IN p_NCVarFile TINYINT(1), IN p_TemplateFilename LONGTEXT, IN p_JobGUID LONGTEXT, IN p_Active TINYINT(1), IN p_Name LONGTEXT)
BEGIN
  INSERT INTO `MultiPostTemplate` (`PrimGUID`, `JobSettings`, `SystemSettings`, `MaterialSettings`, `PostProcessor`, `NCVarFile`, `TemplateFilename`, `JobGUID`, `Active`, `Name`) VALUES (p_PrimGUID, COALESCE(p_JobSettings, 0), COALESCE(p_SystemSettings, 0), COALESCE(p_MaterialSettings, 0), COALESCE(p_PostProcessor, 0), COALESCE(p_NCVarFile, 0), p_TemplateFilename, p_JobGUID, COALESCE(p_Active, 0), p_Name);
END//
DROP PROCEDURE IF EXISTS `spUpdateMultiPostTemplate`//
CREATE PROCEDURE `spUpdateMultiPostTemplate`(IN p_PrimGUID LONGTEXT, IN p_JobSettings TINYINT(1), IN p_SystemSettings TINYINT(1), IN p_MaterialSettings TINYINT(1), IN p_PostProcessor TINYINT(1), IN p_NCVarFile TINYINT(1), IN p_TemplateFilename LONGTEXT, IN p_JobGUID LONGTEXT, IN p_Active TINYINT(1), IN p_Name LONGTEXT)
BEGIN
  UPDATE `MultiPostTemplate` SET `JobSettings` = COALESCE(p_JobSettings, 0), `SystemSettings` = COALESCE(p_SystemSettings, 0), `MaterialSettings` = COALESCE(p_MaterialSettings, 0), `PostProcessor` = COALESCE(p_PostProcessor, 0), `NCVarFile` = COALESCE(p_NCVarFile, 0), `TemplateFilename` = p_TemplateFilename, `JobGUID` = p_JobGUID, `Active` = COALESCE(p_Active, 0), `Name` = p_Name WHERE `PrimGUID` = p_PrimGUID;
END//
DROP PROCEDURE IF EXISTS `spDeleteMultiPostTemplate`//
CREATE PROCEDURE `spDeleteMultiPostTemplate`(IN p_PrimGUID LONGTEXT)
BEGIN
  DELETE FROM `MultiPostTemplate` WHERE `PrimGUID` = p_PrimGUID;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_Update`//
CREATE PROCEDURE `sp_Materials_Update`(IN p_MaterialID BIGINT, IN p_MatDesc LONGTEXT, IN p_MatCode LONGTEXT, IN p_Thickness LONGTEXT, IN p_MinDropOff LONGTEXT, IN p_YDim LONGTEXT, IN p_XDim LONGTEXT, IN p_BridgeWidth LONGTEXT, IN p_EdgeAllowance LONGTEXT, IN p_Rotation LONGTEXT, IN p_Attribute1 LONGTEXT, IN p_Attribute2 LONGTEXT, IN p_Attribute3 LONGTEXT, IN p_Attribute4 LONGTEXT, IN p_Attribute5 LONGTEXT, IN p_DisableScrap TINYINT(1), IN p_MaterialHandlingCode LONGTEXT, IN p_Deleted TINYINT(1), IN p_LEdgeAllowance LONGTEXT, IN p_REdgeAllowance LONGTEXT, IN p_TEdgeAllowance LONGTEXT, IN p_BEdgeAllowance LONGTEXT, IN p_CutScrap TINYINT(1), IN p_UseScrap TINYINT(1), IN p_InventoryScrap TINYINT(1), IN p_ScrapCutDistFromPart LONGTEXT, IN p_Z0IsTop TINYINT(1), IN p_Cost LONGTEXT, IN p_NestType LONGTEXT, IN p_IrEdgeAllowance LONGTEXT, IN p_JobsPerCart LONGTEXT, IN p_OpenCartThreshold LONGTEXT, IN p_Qty LONGTEXT, IN p_Priority LONGTEXT, IN p_AltMatDecreaseQty TINYINT(1), IN p_ScrapCutDistFromPartY LONGTEXT, IN p_ScrapCutDefinition INT, IN p_MinDropOffY LONGTEXT, IN p_SKOffsetDistance LONGTEXT, IN p_SKXSpacingReal LONGTEXT, IN p_SKYSpacingReal LONGTEXT, IN p_SKEqualSpacing TINYINT(1), IN p_SKXSpacingEQ LONGTEXT, IN p_SKYSpacingEQ LONGTEXT, IN p_SKEnable TINYINT(1), IN p_scrap_overcut LONGTEXT, IN p_InventoryToDiffMat TINYINT(1), IN p_InventoryScrapDiffMat LONGTEXT, IN p_MaterialGUID LONGTEXT, IN p_InventoryToDiffMat_SwapAxis TINYINT(1), IN p_TwoSidedMaterial TINYINT(1), IN p_SecondSideMaterial LONGTEXT, IN p_VeneerMatch TINYINT(1), IN p_Attribute6 LONGTEXT, IN p_Attribute7 LONGTEXT, IN p_Attribute8 LONGTEXT, IN p_Attribute9 LONGTEXT, IN p_Attribute10 LONGTEXT, IN p_YieldThreshold LONGTEXT, IN p_MaterialType LONGTEXT, IN p_OverSizeScrapSplit TINYINT(1), IN p_MaxX LONGTEXT, IN p_MaxY LONGTEXT, IN p_MinXSplit LONGTEXT, IN p_MinYSplit LONGTEXT)
BEGIN
  UPDATE `Material` SET `MatDesc` = p_MatDesc, `MatCode` = p_MatCode, `Thickness` = p_Thickness, `MinDropOff` = p_MinDropOff, `YDim` = p_YDim, `XDim` = p_XDim, `BridgeWidth` = p_BridgeWidth, `EdgeAllowance` = p_EdgeAllowance, `Rotation` = p_Rotation, `Attribute1` = p_Attribute1, `Attribute2` = p_Attribute2, `Attribute3` = p_Attribute3, `Attribute4` = p_Attribute4, `Attribute5` = p_Attribute5, `DisableScrap` = COALESCE(p_DisableScrap, 0), `MaterialHandlingCode` = p_MaterialHandlingCode, `Deleted` = COALESCE(p_Deleted, 0), `LEdgeAllowance` = p_LEdgeAllowance, `REdgeAllowance` = p_REdgeAllowance, `TEdgeAllowance` = p_TEdgeAllowance, `BEdgeAllowance` = p_BEdgeAllowance, `CutScrap` = COALESCE(p_CutScrap, 0), `UseScrap` = COALESCE(p_UseScrap, 0), `InventoryScrap` = COALESCE(p_InventoryScrap, 0), `ScrapCutDistFromPart` = p_ScrapCutDistFromPart, `Z0IsTop` = COALESCE(p_Z0IsTop, 0), `Cost` = p_Cost, `NestType` = p_NestType, `IrEdgeAllowance` = p_IrEdgeAllowance, `JobsPerCart` = p_JobsPerCart, `OpenCartThreshold` = p_OpenCartThreshold, `Qty` = p_Qty, `Priority` = p_Priority, `AltMatDecreaseQty` = COALESCE(p_AltMatDecreaseQty, 0), `ScrapCutDistFromPartY` = p_ScrapCutDistFromPartY, `ScrapCutDefinition` = p_ScrapCutDefinition, `MinDropOffY` = p_MinDropOffY, `SKOffsetDistance` = p_SKOffsetDistance, `SKXSpacingReal` = p_SKXSpacingReal, `SKYSpacingReal` = p_SKYSpacingReal, `SKEqualSpacing` = COALESCE(p_SKEqualSpacing, 0), `SKXSpacingEQ` = p_SKXSpacingEQ, `SKYSpacingEQ` = p_SKYSpacingEQ, `SKEnable` = COALESCE(p_SKEnable, 0), `scrap_overcut` = p_scrap_overcut, `InventoryToDiffMat` = COALESCE(p_InventoryToDiffMat, 0), `InventoryScrapDiffMat` = p_InventoryScrapDiffMat, `MaterialGUID` = p_MaterialGUID, `InventoryToDiffMat_SwapAxis` = COALESCE(p_InventoryToDiffMat_SwapAxis, 0), `TwoSidedMaterial` = COALESCE(p_TwoSidedMaterial, 0), `SecondSideMaterial` = p_SecondSideMaterial, `VeneerMatch` = COALESCE(p_VeneerMatch, 0), `Attribute6` = p_Attribute6, `Attribute7` = p_Attribute7, `Attribute8` = p_Attribute8, `Attribute9` = p_Attribute9, `Attribute10` = p_Attribute10, `YieldThreshold` = p_YieldThreshold, `MaterialType` = p_MaterialType, `OverSizeScrapSplit` = COALESCE(p_OverSizeScrapSplit, 0), `MaxX` = p_MaxX, `MaxY` = p_MaxY, `MinXSplit` = p_MinXSplit, `MinYSplit` = p_MinYSplit WHERE `MaterialID` = p_MaterialID; SELECT `MaterialID` FROM `Material` WHERE `MaterialID` = p_MaterialID;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_UpdateGUID`//
CREATE PROCEDURE `sp_Materials_UpdateGUID`(IN p_MaterialID BIGINT, IN p_MaterialGUID LONGTEXT)
BEGIN
  UPDATE `Material` SET `MaterialGUID` = p_MaterialGUID WHERE `MaterialID` = p_MaterialID;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_DeleteRow`//
CREATE PROCEDURE `sp_Materials_DeleteRow`(IN p_MaterialID BIGINT)
BEGIN
  DELETE FROM `Material` WHERE `MaterialID` = p_MaterialID;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_DoesMatExistFromCode`//
CREATE PROCEDURE `sp_Materials_DoesMatExistFromCode`(IN p_MatCode LONGTEXT)
BEGIN
  SELECT `MaterialID` FROM `Material` WHERE `MatCode` = p_MatCode;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_GetCodeFromDesc`//
CREATE PROCEDURE `sp_Materials_GetCodeFromDesc`(IN p_MatDesc LONGTEXT)
BEGIN
  SELECT `MatCode` FROM `Material` WHERE `MatDesc` = p_MatDesc;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_GetCodeFromMatID`//
CREATE PROCEDURE `sp_Materials_GetCodeFromMatID`(IN p_MatID BIGINT)
BEGIN
  SELECT `MatCode` FROM `Material` WHERE `MaterialID` = p_MatID;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_GetDescFromCode`//
CREATE PROCEDURE `sp_Materials_GetDescFromCode`(IN p_MatCode LONGTEXT)
BEGIN
  SELECT `MatDesc` FROM `Material` WHERE `MatCode` = p_MatCode;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_GetDataFromGUID`//
CREATE PROCEDURE `sp_Materials_GetDataFromGUID`(IN p_MaterialGUID LONGTEXT)
BEGIN
  SELECT `MaterialID` AS `MaterialID`, `MatCode` AS `MatCode`, `InventoryToDiffMat_SwapAxis` AS `InventoryToDiffMat_SwapAxis` FROM `Material` WHERE `MaterialGUID` = p_MaterialGUID;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectRowByMatDesc`//
CREATE PROCEDURE `sp_Materials_SelectRowByMatDesc`(IN p_MatDesc LONGTEXT)
BEGIN
  SELECT * FROM `Material` WHERE `MatDesc` = p_MatDesc;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectRowByMatCode_Short`//
CREATE PROCEDURE `sp_Materials_SelectRowByMatCode_Short`(IN p_MatCode LONGTEXT)
BEGIN
  SELECT `MatCode` AS `MatCode`, `MatDesc` AS `MatDesc`, `MaterialID` AS `MaterialID`, `Thickness` AS `Thickness` FROM `Material` WHERE `MatCode` = p_MatCode;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectRowByMatDesc_Short`//
CREATE PROCEDURE `sp_Materials_SelectRowByMatDesc_Short`(IN p_MatDesc LONGTEXT)
BEGIN
  SELECT `MatCode` AS `MatCode`, `MatDesc` AS `MatDesc`, `MaterialID` AS `MaterialID`, `Thickness` AS `Thickness` FROM `Material` WHERE `MatDesc` = p_MatDesc;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectAllNoGUID`//
CREATE PROCEDURE `sp_Materials_SelectAllNoGUID`()
BEGIN
  SELECT * FROM `Material` WHERE (`MaterialGUID` IS NULL OR `MaterialGUID` = '') ORDER BY `MaterialID`;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectAllUnUsed`//
CREATE PROCEDURE `sp_Materials_SelectAllUnUsed`()
BEGIN
  SELECT m.* FROM `Material` m WHERE NOT EXISTS (SELECT 1 FROM `PartRecord` p WHERE p.`PartMaterial` = m.`MatCode` OR p.`MaterialID` = m.`MaterialID`) ORDER BY m.`MatCode`;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectAllWithScrap`//
CREATE PROCEDURE `sp_Materials_SelectAllWithScrap`()
BEGIN
  SELECT m.* FROM `Material` m WHERE EXISTS (SELECT 1 FROM `Scrap` s WHERE s.`MaterialID` = m.`MaterialID`) ORDER BY m.`MatCode`;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_SelectAllWithAlternate`//
CREATE PROCEDURE `sp_Materials_SelectAllWithAlternate`()
BEGIN
  SELECT m.* FROM `Material` m WHERE EXISTS (SELECT 1 FROM `Scrap` s WHERE s.`MaterialID` = m.`MaterialID` AND s.`StockType` = '1') ORDER BY m.`MatCode`;
END//
DROP PROCEDURE IF EXISTS `sp_Materials_Ardis_Export`//
CREATE PROCEDURE `sp_Materials_Ardis_Export`()
BEGIN
  SELECT `MatCode` AS `SheetMat`, `MatCode` AS `SheetRef`, `Thickness` AS `SheetThick`, `MinDropOff` AS `SheetrestmL`, `YDim` AS `SheetW`, `XDim` AS `SheetL`, CAST(`MaterialID` AS CHAR) AS `SheetRef1`, `MatDesc` AS `SheetRemark`, `LEdgeAllowance` AS `SheetTrimMinLeft`, `REdgeAllowance` AS `SheetTrimMinRight`, `TEdgeAllowance` AS `SheetTrimMinUpper`, `BEdgeAllowance` AS `SheettrimMinBottom`, `Cost` AS `SheetPrice`, `Qty` AS `SheetQty`, `Priority` AS `SheetPri`, `MinDropOffY` AS `SheetrestmW` FROM `Material` ORDER BY `MatCode`;
END//
DROP PROCEDURE IF EXISTS `sp_MaterialType_Insert`//
CREATE PROCEDURE `sp_MaterialType_Insert`(IN p_MaterialTypeGUID LONGTEXT, IN p_MaterialTypeName LONGTEXT)
BEGIN
  INSERT INTO `MaterialType` (`MaterialTypeGUID`, `MaterialTypeName`) VALUES (p_MaterialTypeGUID, p_MaterialTypeName);
END//
DROP PROCEDURE IF EXISTS `sp_MaterialType_DeleteRow`//
CREATE PROCEDURE `sp_MaterialType_DeleteRow`(IN p_MaterialTypeGUID LONGTEXT)
BEGIN
  DELETE FROM `MaterialType` WHERE `MaterialTypeGUID` = p_MaterialTypeGUID;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_SelectAll`//
CREATE PROCEDURE `sp_Scrap_SelectAll`()
BEGIN
  SELECT * FROM `Scrap` ORDER BY `ScrapID`;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_SelectRow`//
CREATE PROCEDURE `sp_Scrap_SelectRow`(IN p_ScrapID BIGINT)
BEGIN
  SELECT * FROM `Scrap` WHERE `ScrapID` = p_ScrapID;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_Update`//
CREATE PROCEDURE `sp_Scrap_Update`(IN p_ScrapID BIGINT, IN p_MaterialID BIGINT, IN p_YDim LONGTEXT, IN p_XDim LONGTEXT, IN p_Qty INT, IN p_Priority INT, IN p_Description LONGTEXT, IN p_MaterialCode LONGTEXT, IN p_StockType LONGTEXT, IN p_Cost LONGTEXT, IN p_Bin LONGTEXT, IN p_CustomID LONGTEXT)
BEGIN
  UPDATE `Scrap` SET `MaterialID` = p_MaterialID, `YDim` = p_YDim, `XDim` = p_XDim, `Qty` = p_Qty, `Priority` = p_Priority, `Description` = p_Description, `MaterialCode` = p_MaterialCode, `StockType` = p_StockType, `Cost` = p_Cost, `Bin` = p_Bin, `CustomID` = p_CustomID WHERE `ScrapID` = p_ScrapID;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_DeleteRow`//
CREATE PROCEDURE `sp_Scrap_DeleteRow`(IN p_ScrapID BIGINT)
BEGIN
  DELETE FROM `Scrap` WHERE `ScrapID` = p_ScrapID;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_DeleteRowByMatCode`//
CREATE PROCEDURE `sp_Scrap_DeleteRowByMatCode`(IN p_MaterialCode LONGTEXT, IN p_StockType LONGTEXT)
BEGIN
  DELETE FROM `Scrap` WHERE `MaterialCode` = p_MaterialCode AND `StockType` = p_StockType;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_DeleteRowByMatID`//
CREATE PROCEDURE `sp_Scrap_DeleteRowByMatID`(IN p_MaterialID BIGINT, IN p_StockType LONGTEXT)
BEGIN
  DELETE FROM `Scrap` WHERE `MaterialID` = p_MaterialID AND `StockType` = p_StockType;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_SelectAllByMaterialCodeAlternate`//
CREATE PROCEDURE `sp_Scrap_SelectAllByMaterialCodeAlternate`(IN p_MaterialCode LONGTEXT)
BEGIN
  SELECT * FROM `Scrap` WHERE `MaterialCode` = p_MaterialCode AND `StockType` = '1' ORDER BY `ScrapID`;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_SelectAllByMaterialIDAlternate`//
CREATE PROCEDURE `sp_Scrap_SelectAllByMaterialIDAlternate`(IN p_MaterialID BIGINT)
BEGIN
  SELECT * FROM `Scrap` WHERE `MaterialID` = p_MaterialID AND `StockType` = '1' ORDER BY `ScrapID`;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_SelectAllByMaterialID_ForJobRun`//
CREATE PROCEDURE `sp_Scrap_SelectAllByMaterialID_ForJobRun`(IN p_MaterialID BIGINT)
BEGIN
  SELECT * FROM `Scrap` WHERE `MaterialID` = p_MaterialID AND `RecordLocked` = 0 AND COALESCE(`StockType`, '0') != '3' ORDER BY `Priority`, `ScrapID`;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_SelectAllByMaterialIDCount`//
CREATE PROCEDURE `sp_Scrap_SelectAllByMaterialIDCount`(IN p_MaterialID BIGINT, IN p_StockType LONGTEXT)
BEGIN
  SELECT COUNT(*) FROM `Scrap` WHERE `MaterialID` = p_MaterialID AND `StockType` = p_StockType;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_SelectAllCustomIDByXandYDimandMatCode`//
CREATE PROCEDURE `sp_Scrap_SelectAllCustomIDByXandYDimandMatCode`(IN p_MaterialCode LONGTEXT, IN p_XDim DECIMAL(18,4), IN p_YDim DECIMAL(18,4), IN p_StockType INT)
BEGIN
  SELECT `CustomID` FROM `Scrap` WHERE `MaterialCode` = p_MaterialCode AND CAST(`XDim` AS DECIMAL(18,4)) = p_XDim AND CAST(`YDim` AS DECIMAL(18,4)) = p_YDim AND `StockType` = p_StockType ORDER BY `ScrapID`;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_SelectScrapByIDWithWinstoreData`//
CREATE PROCEDURE `sp_Scrap_SelectScrapByIDWithWinstoreData`(IN p_ScrapID BIGINT)
BEGIN
  SELECT m.`Attribute4` AS `Attribute4`, s.`Bin` AS `Bin`, s.`ScrapID` AS `ScrapID`, m.`Thickness` AS `Thickness`, s.`XDim` AS `XDim`, s.`YDim` AS `YDim`, m.`MatCode` AS `MatCode`, m.`MatDesc` AS `MatDesc` FROM `Scrap` s JOIN `Material` m ON m.`MaterialID` = s.`MaterialID` WHERE s.`ScrapID` = p_ScrapID;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_Set_On_Hold`//
CREATE PROCEDURE `sp_Scrap_Set_On_Hold`(IN p_ScrapID BIGINT)
BEGIN
  UPDATE `Scrap` SET `RecordLocked` = 1, `LockedAtTimeStamp` = NOW() WHERE `ScrapID` = p_ScrapID;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_Make_Available`//
CREATE PROCEDURE `sp_Scrap_Make_Available`(IN p_ScrapID BIGINT)
BEGIN
  UPDATE `Scrap` SET `RecordLocked` = 0, `LockedBy` = NULL, `LockedAtTimeStamp` = NULL WHERE `ScrapID` = p_ScrapID;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_LockByMaterialID`//
CREATE PROCEDURE `sp_Scrap_LockByMaterialID`(IN p_MaterialID BIGINT, IN p_LockedBy LONGTEXT)
BEGIN
  UPDATE `Scrap` SET `RecordLocked` = 1, `LockedBy` = p_LockedBy, `LockedAtTimeStamp` = NOW() WHERE `MaterialID` = p_MaterialID;
END//
DROP PROCEDURE IF EXISTS `sp_Scrap_UpdateToNewMat`//
CREATE PROCEDURE `sp_Scrap_UpdateToNewMat`(IN p_OldMaterialID BIGINT, IN p_MaterialID BIGINT, IN p_MaterialCode LONGTEXT)
BEGIN
  UPDATE `Scrap` SET `MaterialID` = p_MaterialID, `MaterialCode` = p_MaterialCode WHERE `MaterialID` = p_OldMaterialID;
END//
DROP PROCEDURE IF EXISTS `spDeleteJobRecord`//
CREATE PROCEDURE `spDeleteJobRecord`(IN p_JobGUID LONGTEXT)
BEGIN
  DELETE FROM `JobRecord` WHERE `JobGUID` = p_JobGUID;
END//
DROP PROCEDURE IF EXISTS `sp_JobRecord_SelectRow_By_Name`//
CREATE PROCEDURE `sp_JobRecord_SelectRow_By_Name`(IN p_JobName LONGTEXT)
BEGIN
  SELECT * FROM `JobRecord` WHERE `JobName` = p_JobName;
END//
DROP PROCEDURE IF EXISTS `sp_JobRecord_GetJobName`//
CREATE PROCEDURE `sp_JobRecord_GetJobName`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT `JobName` FROM `JobRecord` WHERE `JobGUID` = p_JobGUID;
END//
DROP PROCEDURE IF EXISTS `sp_JobRecords_ReturnNCCodeExtension`//
CREATE PROCEDURE `sp_JobRecords_ReturnNCCodeExtension`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT `NCCodeExtension` FROM `JobRecord` WHERE `JobGUID` = p_JobGUID;
END//
DROP PROCEDURE IF EXISTS `sp_JobRecord_SelectRowsByFolderGUID`//
CREATE PROCEDURE `sp_JobRecord_SelectRowsByFolderGUID`(IN p_FolderGUID LONGTEXT)
BEGIN
  SELECT * FROM `JobRecord` WHERE `FolderGUID` = p_FolderGUID ORDER BY `JobName`;
END//
DROP PROCEDURE IF EXISTS `sp_JobRecord_SelectRowsByFolderGUIDAndJobName`//
CREATE PROCEDURE `sp_JobRecord_SelectRowsByFolderGUIDAndJobName`(IN p_FolderGUID LONGTEXT, IN p_JobName LONGTEXT)
BEGIN
  SELECT `JobGUID` FROM `JobRecord` WHERE `FolderGUID` = p_FolderGUID AND `JobName` = p_JobName;
END//
DROP PROCEDURE IF EXISTS `sp_JobRecord_SelectRowsByFolderGUIDAndJobNameAndJobGUID`//
CREATE PROCEDURE `sp_JobRecord_SelectRowsByFolderGUIDAndJobNameAndJobGUID`(IN p_FolderGUID LONGTEXT, IN p_JobName LONGTEXT, IN p_JobGUID LONGTEXT)
BEGIN
  SELECT * FROM `JobRecord` WHERE `FolderGUID` = p_FolderGUID AND `JobName` = p_JobName AND `JobGUID` = p_JobGUID;
END//
DROP PROCEDURE IF EXISTS `sp_JobRecord_DoesJobHaveAssembly`//
CREATE PROCEDURE `sp_JobRecord_DoesJobHaveAssembly`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT `PartGUID` AS `PartGUID`, `JobGUID` AS `JobGUID`, `PartName` AS `PartName`, `PartMaterial` AS `PartMaterial`, `XDim` AS `XDim`, `YDim` AS `YDim`, `ZDim` AS `ZDim`, `Qty` AS `Qty`, `Description` AS `Description`, `IgnorePanel` AS `IgnorePanel`, `Backside` AS `Backside`, `LabelInfo1` AS `LabelInfo1`, `LabelInfo2` AS `LabelInfo2`, `LabelInfo3` AS `LabelInfo3`, `LabelInfo4` AS `LabelInfo4`, `CabVisOrCbware` AS `CabVisOrCbware`, `ManualOrgin` AS `ManualOrgin`, `Expansion3` AS `Expansion3`, `Expansion4` AS `Expansion4`, `Expansion5` AS `Expansion5`, `Expansion6` AS `Expansion6`, `Expansion7` AS `Expansion7`, `Expansion8` AS `Expansion8`, `Expansion9` AS `Expansion9`, `Expansion10` AS `Expansion10`, `NumberOfVars` AS `NumberOfVars`, `PartType` AS `PartType`, `IsAssembly` AS `IsAssembly`, `AssemblyGUID` AS `AssemblyGUID`, `DOITFilePrimary` AS `DOITFilePrimary`, `DOITFileSEcondary` AS `DOITFileSEcondary`, `KnowDrawPrim` AS `KnowDrawPrim`, `KnowDrawSec` AS `KnowDrawSec`, `PostPrim` AS `PostPrim`, `PostSec` AS `PostSec`, `RotatePart` AS `RotatePart`, `RotateAngle` AS `RotateAngle`, `PassedPartName` AS `PassedPartName`, `PartNum` AS `PartNum`, `OrginX` AS `OrginX`, `OrginY` AS `OrginY`, `OrginZ` AS `OrginZ`, `UseSecKnow` AS `UseSecKnow`, `UseSecPost` AS `UseSecPost`, `UseSecDOIT` AS `UseSecDOIT`, `InheritJobKnw` AS `InheritJobKnw`, `StartPointLong` AS `StartPointLong`, `InheritLabelData` AS `InheritLabelData`, `CNCFileNameComponent` AS `CNCFileNameComponent`, `InheritPrimDOIT` AS `InheritPrimDOIT`, `InheritPrimKnow` AS `InheritPrimKnow`, `InheritPrimPost` AS `InheritPrimPost`, `InheritSecDOIT` AS `InheritSecDOIT`, `InheritSecKnow` AS `InheritSecKnow`, `InheritSecPost` AS `InheritSecPost`, `times` AS `times`, `ShapeDone` AS `ShapeDone`, `LabelInfo5` AS `LabelInfo5`, `LabelInfo6` AS `LabelInfo6`, `LabelInfo7` AS `LabelInfo7`, `LabelInfo8` AS `LabelInfo8`, `MaterialID` AS `MaterialID`, `NestPartRotation` AS `NestPartRotation`, `FillerQty` AS `FillerQty`, `OpenCartControlKey` AS `OpenCartControlKey`, `Mirror` AS `Mirror`, `MirrorType` AS `MirrorType`, `ClusterName` AS `ClusterName`, `ClusterLocationPoint` AS `ClusterLocationPoint`, `ClusterNormalVector` AS `ClusterNormalVector`, `ClusterRotation` AS `ClusterRotation`, `ClusterExpansion1` AS `ClusterExpansion1`, `ClusterExpansion2` AS `ClusterExpansion2` FROM `PartRecord` WHERE `JobGUID` = p_JobGUID AND `IsAssembly` = 1 ORDER BY `PartNum`;
END//
DROP PROCEDURE IF EXISTS `spGetPartRecords`//
CREATE PROCEDURE `spGetPartRecords`()
BEGIN
  SELECT * FROM `PartRecord` ORDER BY `JobGUID`, `PartNum`;
END//
DROP PROCEDURE IF EXISTS `sp_PartRecord_SelectRow`//
CREATE PROCEDURE `sp_PartRecord_SelectRow`(IN p_PartGUID LONGTEXT)
BEGIN
  SELECT * FROM `PartRecord` WHERE `PartGUID` = p_PartGUID;
END//
DROP PROCEDURE IF EXISTS `sp_PartRecord_Update`//
CREATE PROCEDURE `sp_PartRecord_Update`(IN p_PartGUID LONGTEXT, IN p_JobGUID LONGTEXT, IN p_PartName LONGTEXT, IN p_PartMaterial LONGTEXT, IN p_XDim LONGTEXT, IN p_YDim LONGTEXT, IN p_ZDim LONGTEXT, IN p_Qty LONGTEXT, IN p_Description LONGTEXT, IN p_IgnorePanel TINYINT(1), IN p_Backside LONGTEXT, IN p_LabelInfo1 LONGTEXT, IN p_LabelInfo2 LONGTEXT, IN p_LabelInfo3 LONGTEXT, IN p_LabelInfo4 LONGTEXT, IN p_CabVisOrCbware LONGTEXT, IN p_ManualOrgin LONGTEXT, IN p_Expansion3 LONGTEXT, IN p_Expansion4 LONGTEXT, IN p_Expansion5 LONGTEXT, IN p_Expansion6 LONGTEXT, IN p_Expansion7 LONGTEXT, IN p_Expansion8 LONGTEXT, IN p_Expansion9 LONGTEXT, IN p_Expansion10 LONGTEXT, IN p_NumberOfVars BIGINT, IN p_PartType LONGTEXT, IN p_IsAssembly TINYINT(1), IN p_AssemblyGUID LONGTEXT, IN p_DOITFilePrimary LONGTEXT, IN p_DOITFileSEcondary LONGTEXT, IN p_KnowDrawPrim LONGTEXT, IN p_KnowDrawSec LONGTEXT, IN p_PostPrim LONGTEXT, IN p_PostSec LONGTEXT, IN p_RotatePart TINYINT(1), IN p_RotateAngle INT, IN p_PassedPartName LONGTEXT, IN p_PartNum BIGINT, IN p_OrginX LONGTEXT, IN p_OrginY LONGTEXT, IN p_OrginZ LONGTEXT, IN p_UseSecKnow TINYINT(1), IN p_UseSecPost TINYINT(1), IN p_UseSecDOIT TINYINT(1), IN p_InheritJobKnw TINYINT(1), IN p_StartPointLong TINYINT(1), IN p_InheritLabelData TINYINT(1), IN p_CNCFileNameComponent LONGTEXT, IN p_InheritPrimDOIT TINYINT(1), IN p_InheritPrimKnow TINYINT(1), IN p_InheritPrimPost TINYINT(1), IN p_InheritSecDOIT TINYINT(1), IN p_InheritSecKnow TINYINT(1), IN p_InheritSecPost TINYINT(1), IN p_times DATETIME(3), IN p_ShapeDone TINYINT(1), IN p_LabelInfo5 LONGTEXT, IN p_LabelInfo6 LONGTEXT, IN p_LabelInfo7 LONGTEXT, IN p_LabelInfo8 LONGTEXT, IN p_MaterialID BIGINT, IN p_NestPartRotation LONGTEXT, IN p_FillerQty BIGINT, IN p_OpenCartControlKey LONGTEXT, IN p_Mirror TINYINT(1), IN p_MirrorType LONGTEXT, IN p_ClusterName LONGTEXT, IN p_ClusterLocationPoint LONGTEXT, IN p_ClusterNormalVector LONGTEXT, IN p_ClusterRotation LONGTEXT, IN p_ClusterExpansion1 LONGTEXT, IN p_ClusterExpansion2 LONGTEXT, IN p_OutputToSaw TINYINT(1), IN p_LabelInfo9 LONGTEXT, IN p_LabelInfo10 LONGTEXT, IN p_LabelInfo11 LONGTEXT, IN p_LabelInfo12 LONGTEXT, IN p_LabelInfo13 LONGTEXT, IN p_LabelInfo14 LONGTEXT, IN p_LabelInfo15 LONGTEXT, IN p_LabelInfo16 LONGTEXT)
BEGIN
  UPDATE `PartRecord` SET `JobGUID` = p_JobGUID, `PartName` = p_PartName, `PartMaterial` = p_PartMaterial, `XDim` = p_XDim, `YDim` = p_YDim, `ZDim` = p_ZDim, `Qty` = p_Qty, `Description` = p_Description, `IgnorePanel` = COALESCE(p_IgnorePanel, 0), `Backside` = p_Backside, `LabelInfo1` = p_LabelInfo1, `LabelInfo2` = p_LabelInfo2, `LabelInfo3` = p_LabelInfo3, `LabelInfo4` = p_LabelInfo4, `CabVisOrCbware` = p_CabVisOrCbware, `ManualOrgin` = p_ManualOrgin, `Expansion3` = p_Expansion3, `Expansion4` = p_Expansion4, `Expansion5` = p_Expansion5, `Expansion6` = p_Expansion6, `Expansion7` = p_Expansion7, `Expansion8` = p_Expansion8, `Expansion9` = p_Expansion9, `Expansion10` = p_Expansion10, `NumberOfVars` = p_NumberOfVars, `PartType` = p_PartType, `IsAssembly` = COALESCE(p_IsAssembly, 0), `AssemblyGUID` = p_AssemblyGUID, `DOITFilePrimary` = p_DOITFilePrimary, `DOITFileSEcondary` = p_DOITFileSEcondary, `KnowDrawPrim` = p_KnowDrawPrim, `KnowDrawSec` = p_KnowDrawSec, `PostPrim` = p_PostPrim, `PostSec` = p_PostSec, `RotatePart` = COALESCE(p_RotatePart, 0), `RotateAngle` = p_RotateAngle, `PassedPartName` = p_PassedPartName, `PartNum` = COALESCE(p_PartNum, 0), `OrginX` = p_OrginX, `OrginY` = p_OrginY, `OrginZ` = p_OrginZ, `UseSecKnow` = COALESCE(p_UseSecKnow, 0), `UseSecPost` = COALESCE(p_UseSecPost, 0), `UseSecDOIT` = COALESCE(p_UseSecDOIT, 0), `InheritJobKnw` = COALESCE(p_InheritJobKnw, 0), `StartPointLong` = COALESCE(p_StartPointLong, 0), `InheritLabelData` = COALESCE(p_InheritLabelData, 0), `CNCFileNameComponent` = p_CNCFileNameComponent, `InheritPrimDOIT` = COALESCE(p_InheritPrimDOIT, 0), `InheritPrimKnow` = COALESCE(p_InheritPrimKnow, 0), `InheritPrimPost` = COALESCE(p_InheritPrimPost, 0), `InheritSecDOIT` = COALESCE(p_InheritSecDOIT, 0), `InheritSecKnow` = COALESCE(p_InheritSecKnow, 0), `InheritSecPost` = COALESCE(p_InheritSecPost, 0), `times` = p_times, `ShapeDone` = COALESCE(p_ShapeDone, 0), `LabelInfo5` = p_LabelInfo5, `LabelInfo6` = p_LabelInfo6, `LabelInfo7` = p_LabelInfo7, `LabelInfo8` = p_LabelInfo8, `MaterialID` = p_MaterialID, `NestPartRotation` = p_NestPartRotation, `FillerQty` = p_FillerQty, `OpenCartControlKey` = p_OpenCartControlKey, `Mirror` = COALESCE(p_Mirror, 0), `MirrorType` = p_MirrorType, `ClusterName` = p_ClusterName, `ClusterLocationPoint` = p_ClusterLocationPoint, `ClusterNormalVector` = p_ClusterNormalVector, `ClusterRotation` = p_ClusterRotation, `ClusterExpansion1` = p_ClusterExpansion1, `ClusterExpansion2` = p_ClusterExpansion2, `OutputToSaw` = p_OutputToSaw, `LabelInfo9` = p_LabelInfo9, `LabelInfo10` = p_LabelInfo10, `LabelInfo11` = p_LabelInfo11, `LabelInfo12` = p_LabelInfo12, `LabelInfo13` = p_LabelInfo13, `LabelInfo14` = p_LabelInfo14, `LabelInfo15` = p_LabelInfo15, `LabelInfo16` = p_LabelInfo16 WHERE `PartGUID` = p_PartGUID;
END//
DROP PROCEDURE IF EXISTS `sp_PartRecord_DeleteRow`//
CREATE PROCEDURE `sp_PartRecord_DeleteRow`(IN p_PartGUID LONGTEXT)
BEGIN
  DELETE FROM `PartRecord` WHERE `PartGUID` = p_PartGUID;
END//
DROP PROCEDURE IF EXISTS `sp_PartRecord_DeleteAllByJob`//
CREATE PROCEDURE `sp_PartRecord_DeleteAllByJob`(IN p_JobGUID LONGTEXT)
BEGIN
  DELETE FROM `PartRecord` WHERE `JobGUID` = p_JobGUID;
END//
DROP PROCEDURE IF EXISTS `sp_PartRecord_SelectAllPartsByMaterialID`//
CREATE PROCEDURE `sp_PartRecord_SelectAllPartsByMaterialID`(IN p_PartMaterial LONGTEXT)
BEGIN
  SELECT * FROM `PartRecord` WHERE `PartMaterial` = p_PartMaterial ORDER BY `JobGUID`, `PartNum`;
END//
DROP PROCEDURE IF EXISTS `sp_PartRecord_SelectAll_By_Assembly`//
CREATE PROCEDURE `sp_PartRecord_SelectAll_By_Assembly`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT * FROM `PartRecord` WHERE `AssemblyGUID` = p_JobGUID ORDER BY `PartNum`;
END//
DROP PROCEDURE IF EXISTS `sp_PartRecord_SelectAll_By_Job_ByGroupingKey`//
CREATE PROCEDURE `sp_PartRecord_SelectAll_By_Job_ByGroupingKey`(IN p_JobGUID LONGTEXT, IN p_GroupingKey LONGTEXT)
BEGIN
  SET @p_order = IF(EXISTS (SELECT 1 FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = 'PartRecord' AND COLUMN_NAME = p_GroupingKey), CONCAT('`', p_GroupingKey, '`, '), ''); SET @p_sql = CONCAT('SELECT * FROM `PartRecord` WHERE `JobGUID` = ? ORDER BY ', @p_order, '`PartNum`'); SET @p_job = p_JobGUID; PREPARE p_stmt FROM @p_sql; EXECUTE p_stmt USING @p_job; DEALLOCATE PREPARE p_stmt;
END//
DROP PROCEDURE IF EXISTS `spUpdateDynVars`//
CREATE PROCEDURE `spUpdateDynVars`(IN p_DynGUID LONGTEXT, IN p_JobGUID LONGTEXT, IN p_DynVarName LONGTEXT, IN p_VarValue LONGTEXT)
BEGIN
  UPDATE `DynVar` SET `JobGUID` = p_JobGUID, `DynVarName` = p_DynVarName, `VarValue` = p_VarValue WHERE `DynGUID` = p_DynGUID;
END//
DROP PROCEDURE IF EXISTS `sp_DynVars_DeleteAllByJob`//
CREATE PROCEDURE `sp_DynVars_DeleteAllByJob`(IN p_JobGUID LONGTEXT)
BEGIN
  DELETE FROM `DynVar` WHERE `JobGUID` = p_JobGUID;
END//
DROP PROCEDURE IF EXISTS `spDeleteDefaultDynVars`//
CREATE PROCEDURE `spDeleteDefaultDynVars`(IN p_ID BIGINT)
BEGIN
  DELETE FROM `DefaultDynVar` WHERE `ID` = p_ID;
END//
DROP PROCEDURE IF EXISTS `sp_Insert_DynVars_NewJob`//
CREATE PROCEDURE `sp_Insert_DynVars_NewJob`(IN p_JobGUID LONGTEXT)
BEGIN
  INSERT INTO `DynVar` (`DynGUID`, `JobGUID`, `DynVarName`, `VarValue`, `SortID`) SELECT CONCAT('{', UUID(), '}'), p_JobGUID, `DynVarName`, `VarValue`, `ID` FROM `DefaultDynVar` WHERE `JobGUID` = p_JobGUID;
END//
DROP PROCEDURE IF EXISTS `spUpdateTagVars`//
CREATE PROCEDURE `spUpdateTagVars`(IN p_TaggedVarGUID LONGTEXT, IN p_PartGUId LONGTEXT, IN p_VarName LONGTEXT, IN p_VarValue LONGTEXT, IN p_VarFormula LONGTEXT)
BEGIN
  UPDATE `TagVar` SET `PartGUId` = p_PartGUId, `VarName` = p_VarName, `VarValue` = p_VarValue, `VarFormula` = p_VarFormula WHERE `TaggedVarGUID` = p_TaggedVarGUID;
END//
DROP PROCEDURE IF EXISTS `sp_TagVars_DeleteByPartGUID`//
CREATE PROCEDURE `sp_TagVars_DeleteByPartGUID`(IN p_PartGUID LONGTEXT)
BEGIN
  DELETE FROM `TagVar` WHERE `PartGUId` = p_PartGUID;
END//
DROP PROCEDURE IF EXISTS `sp_TagVars_Delete_All_With_No_Value`//
CREATE PROCEDURE `sp_TagVars_Delete_All_With_No_Value`()
BEGIN
  DELETE FROM `TagVar` WHERE `VarValue` IS NULL OR `VarValue` = '';
END//
DROP PROCEDURE IF EXISTS `spBulkInsertTaggedVars`//
CREATE PROCEDURE `spBulkInsertTaggedVars`()
BEGIN
  INSERT INTO `TagVar` (`TaggedVarGUID`, `PartGUId`, `VarName`, `VarValue`, `VarFormula`) SELECT `TaggedVarGUID`, `PartGUId`, `VarName`, `VarValue`, `VarFormula` FROM `TagVarsTemp`; DELETE FROM `TagVarsTemp`;
END//
DROP PROCEDURE IF EXISTS `spDeleteOutsideLayers`//
CREATE PROCEDURE `spDeleteOutsideLayers`(IN p_OutsideLayerGUID LONGTEXT)
BEGIN
  DELETE FROM `OutsideLayer` WHERE `OutsideLayerGUID` = p_OutsideLayerGUID;
END//
DROP PROCEDURE IF EXISTS `sp_OutsideLayers_DeleteAll`//
CREATE PROCEDURE `sp_OutsideLayers_DeleteAll`()
BEGIN
  DELETE FROM `OutsideLayer`;
END//
DROP PROCEDURE IF EXISTS `sp_InsideLayers_DeleteAll`//
CREATE PROCEDURE `sp_InsideLayers_DeleteAll`()
BEGIN
  DELETE FROM `InsideLayer`;
END//
DROP PROCEDURE IF EXISTS `sp_ExcLayer_DeleteAll`//
CREATE PROCEDURE `sp_ExcLayer_DeleteAll`()
BEGIN
  DELETE FROM `ExcLayer`;
END//
DROP PROCEDURE IF EXISTS `spUpdateExcLayer`//
CREATE PROCEDURE `spUpdateExcLayer`(IN p_ExcLayerGUID LONGTEXT, IN p_LayerName LONGTEXT)
BEGIN
  UPDATE `ExcLayer` SET `LayerName` = p_LayerName WHERE `ExcLayerGUID` = p_ExcLayerGUID;
END//
DROP PROCEDURE IF EXISTS `spInsertIncLayer`//
CREATE PROCEDURE `spInsertIncLayer`(IN p_IncLayerGUID LONGTEXT, IN p_LayerName LONGTEXT, IN p_RecordLocked TINYINT(1))
BEGIN
  INSERT INTO `IncLayer` (`IncLayerGUID`, `LayerName`, `RecordLocked`) VALUES (p_IncLayerGUID, p_LayerName, COALESCE(p_RecordLocked, 0));
END//
DROP PROCEDURE IF EXISTS `spUpdateIncLayer`//
CREATE PROCEDURE `spUpdateIncLayer`(IN p_IncLayerGUID LONGTEXT, IN p_LayerName LONGTEXT)
BEGIN
  UPDATE `IncLayer` SET `LayerName` = p_LayerName WHERE `IncLayerGUID` = p_IncLayerGUID;
END//
DROP PROCEDURE IF EXISTS `spInsertWizFormat`//
CREATE PROCEDURE `spInsertWizFormat`(IN p_FormatName LONGTEXT, IN p_FormatSpec LONGTEXT, IN p_MaterialFormat TINYINT(1), IN p_FormatType BIGINT)
BEGIN
  INSERT INTO `WizFormat` (`FormatName`, `FormatSpec`, `MaterialFormat`, `FormatType`) VALUES (p_FormatName, p_FormatSpec, p_MaterialFormat, p_FormatType);
END//
DROP PROCEDURE IF EXISTS `spUpdateWizFormat`//
CREATE PROCEDURE `spUpdateWizFormat`(IN p_FormatID BIGINT, IN p_FormatName LONGTEXT, IN p_FormatSpec LONGTEXT, IN p_MaterialFormat TINYINT(1), IN p_FormatType BIGINT)
BEGIN
  UPDATE `WizFormat` SET `FormatName` = p_FormatName, `FormatSpec` = p_FormatSpec, `MaterialFormat` = p_MaterialFormat, `FormatType` = p_FormatType WHERE `FormatID` = p_FormatID;
END//
DROP PROCEDURE IF EXISTS `spInsertFolderStructure`//
CREATE PROCEDURE `spInsertFolderStructure`(IN p_FolderGUID LONGTEXT, IN p_FolderName LONGTEXT, IN p_FolderDesc LONGTEXT, IN p_CreateDate DATETIME(3), IN p_SubordinateTo LONGTEXT, IN p_Level BIGINT, IN p_RecordLocked TINYINT(1))
BEGIN
  INSERT INTO `FolderStructure` (`FolderGUID`, `FolderName`, `FolderDesc`, `CreateDate`, `SubordinateTo`, `Level`, `RecordLocked`) VALUES (p_FolderGUID, p_FolderName, p_FolderDesc, p_CreateDate, p_SubordinateTo, p_Level, COALESCE(p_RecordLocked, 0));
END//
DROP PROCEDURE IF EXISTS `spUpdateFolderStructure`//
CREATE PROCEDURE `spUpdateFolderStructure`(IN p_FolderGUID LONGTEXT, IN p_FolderName LONGTEXT, IN p_FolderDesc LONGTEXT, IN p_CreateDate DATETIME(3), IN p_SubordinateTo LONGTEXT, IN p_Level BIGINT)
BEGIN
  UPDATE `FolderStructure` SET `FolderName` = p_FolderName, `FolderDesc` = p_FolderDesc, `CreateDate` = p_CreateDate, `SubordinateTo` = p_SubordinateTo, `Level` = p_Level WHERE `FolderGUID` = p_FolderGUID;
END//
DROP PROCEDURE IF EXISTS `sp_FolderStructure_GetRow`//
CREATE PROCEDURE `sp_FolderStructure_GetRow`(IN p_FolderGUID LONGTEXT)
BEGIN
  SELECT * FROM `FolderStructure` WHERE `FolderGUID` = p_FolderGUID;
END//
DROP PROCEDURE IF EXISTS `sp_FolderStructures_GetAllSubordinate`//
CREATE PROCEDURE `sp_FolderStructures_GetAllSubordinate`(IN p_SubordinateTo LONGTEXT)
BEGIN
  SELECT * FROM `FolderStructure` WHERE `SubordinateTo` = p_SubordinateTo ORDER BY `FolderName`;
END//
DROP PROCEDURE IF EXISTS `sp_FolderStructures_GetAllGUIDOnly`//
CREATE PROCEDURE `sp_FolderStructures_GetAllGUIDOnly`()
BEGIN
  SELECT `FolderGUID` FROM `FolderStructure` ORDER BY `Level`, `FolderName`;
END//
DROP PROCEDURE IF EXISTS `sp_Get_Folder_Navigation`//
CREATE PROCEDURE `sp_Get_Folder_Navigation`()
BEGIN
  SELECT * FROM `FolderStructure` ORDER BY `Level`, `FolderName`;
END//
DROP PROCEDURE IF EXISTS `sp_FolderStructure_DeleteExistingBatchJobsFolder`//
CREATE PROCEDURE `sp_FolderStructure_DeleteExistingBatchJobsFolder`()
BEGIN
  DELETE FROM `FolderStructure` WHERE `FolderName` = 'Batch Jobs';
END//
DROP PROCEDURE IF EXISTS `sp_UpdateNullValueColumns`//
CREATE PROCEDURE `sp_UpdateNullValueColumns`()
BEGIN
  UPDATE `Scrap` SET `StockType` = '0' WHERE `StockType` IS NULL; UPDATE `Scrap` SET `CustomID` = '' WHERE `CustomID` IS NULL;
END//
DROP PROCEDURE IF EXISTS `spInsertBatchedJobs`//
CREATE PROCEDURE `spInsertBatchedJobs`(IN p_BatchGUID LONGTEXT, IN p_BatchName LONGTEXT)
BEGIN
  INSERT INTO `BatchedJob` (`BatchGUID`, `BatchName`) VALUES (p_BatchGUID, p_BatchName);
END//
DROP PROCEDURE IF EXISTS `spUpdateBatchedJobs`//
CREATE PROCEDURE `spUpdateBatchedJobs`(IN p_BatchGUID LONGTEXT, IN p_BatchName LONGTEXT)
BEGIN
  UPDATE `BatchedJob` SET `BatchName` = p_BatchName WHERE `BatchGUID` = p_BatchGUID;
END//
DROP PROCEDURE IF EXISTS `spDeleteBatchedJobs`//
CREATE PROCEDURE `spDeleteBatchedJobs`(IN p_BatchGUID LONGTEXT)
BEGIN
  DELETE FROM `BatchedJob` WHERE `BatchGUID` = p_BatchGUID;
END//
DROP PROCEDURE IF EXISTS `spGetBatchedJobs`//
CREATE PROCEDURE `spGetBatchedJobs`()
BEGIN
  SELECT * FROM `BatchedJob` ORDER BY `BatchName`;
END//
DROP PROCEDURE IF EXISTS `sp_BatchedJobs_By_BatchName`//
CREATE PROCEDURE `sp_BatchedJobs_By_BatchName`(IN p_BatchName LONGTEXT)
BEGIN
  SELECT * FROM `BatchedJob` WHERE `BatchName` = p_BatchName;
END//
DROP PROCEDURE IF EXISTS `spInsertBatchList`//
CREATE PROCEDURE `spInsertBatchList`(IN p_BatchGUID LONGTEXT, IN p_JobGUID LONGTEXT)
BEGIN
  INSERT INTO `BatchList` (`BatchGUID`, `JobGUID`) VALUES (p_BatchGUID, p_JobGUID);
END//
DROP PROCEDURE IF EXISTS `spUpdateBatchList`//
CREATE PROCEDURE `spUpdateBatchList`(IN p_BatchID BIGINT, IN p_BatchGUID LONGTEXT, IN p_JobGUID LONGTEXT)
BEGIN
  UPDATE `BatchList` SET `BatchGUID` = p_BatchGUID, `JobGUID` = p_JobGUID WHERE `BatchID` = p_BatchID;
END//
DROP PROCEDURE IF EXISTS `spDeleteBatchList`//
CREATE PROCEDURE `spDeleteBatchList`(IN p_BatchID BIGINT)
BEGIN
  DELETE FROM `BatchList` WHERE `BatchID` = p_BatchID;
END//
DROP PROCEDURE IF EXISTS `spDeleteBatchListJobsByBatchGUID`//
CREATE PROCEDURE `spDeleteBatchListJobsByBatchGUID`(IN p_BatchGUID LONGTEXT)
BEGIN
  DELETE FROM `BatchList` WHERE `BatchGUID` = p_BatchGUID;
END//
DROP PROCEDURE IF EXISTS `spGetBatchLists`//
CREATE PROCEDURE `spGetBatchLists`()
BEGIN
  SELECT `BatchID` AS `BatchID`, `BatchGUID` AS `BatchGUID`, `JobGUID` AS `JobGUID` FROM `BatchList` ORDER BY `BatchID`;
END//
DROP PROCEDURE IF EXISTS `sp_BatchLists_GetListByBatchJobGUID`//
CREATE PROCEDURE `sp_BatchLists_GetListByBatchJobGUID`(IN p_BatchGUID LONGTEXT)
BEGIN
  SELECT * FROM `BatchList` WHERE `BatchGUID` = p_BatchGUID ORDER BY `BatchID`;
END//
DROP PROCEDURE IF EXISTS `sp_LogEntry_Insert`//
CREATE PROCEDURE `sp_LogEntry_Insert`(IN p_LogGUID LONGTEXT, IN p_JobGUID LONGTEXT, IN p_LogType INT, IN p_LogDate DATETIME(3), IN p_LogText LONGTEXT)
BEGIN
  INSERT INTO `LogEntry` (`LogGUID`, `JobGUID`, `LogType`, `LogDate`, `LogText`) VALUES (p_LogGUID, p_JobGUID, p_LogType, p_LogDate, p_LogText);
END//
DROP PROCEDURE IF EXISTS `sp_LogEntry_Update`//
CREATE PROCEDURE `sp_LogEntry_Update`(IN p_LogGUID LONGTEXT, IN p_JobGUID LONGTEXT, IN p_LogType INT, IN p_LogDate DATETIME(3), IN p_LogText LONGTEXT)
BEGIN
  UPDATE `LogEntry` SET `JobGUID` = p_JobGUID, `LogType` = p_LogType, `LogDate` = p_LogDate, `LogText` = p_LogText WHERE `LogGUID` = p_LogGUID;
END//
DROP PROCEDURE IF EXISTS `sp_LogEntry_DeleteRow`//
CREATE PROCEDURE `sp_LogEntry_DeleteRow`(IN p_LogGUID LONGTEXT)
BEGIN
  DELETE FROM `LogEntry` WHERE `LogGUID` = p_LogGUID;
END//
DROP PROCEDURE IF EXISTS `sp_LogEntries_SelectByJob`//
CREATE PROCEDURE `sp_LogEntries_SelectByJob`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT `LogGUID` AS `LogGUID`, `JobGUID` AS `JobGUID`, `LogType` AS `LogType`, `LogDate` AS `LogDate`, `LogText` AS `LogText` FROM `LogEntry` WHERE `JobGUID` = p_JobGUID ORDER BY `LogDate`;
END//
DROP PROCEDURE IF EXISTS `sp_LimitCheckerResults_DeleteAll`//
CREATE PROCEDURE `sp_LimitCheckerResults_DeleteAll`()
BEGIN
  DELETE FROM `LimitCheckerResult`;
END//
DROP PROCEDURE IF EXISTS `sp_MergedJobs_DeleteAll`//
CREATE PROCEDURE `sp_MergedJobs_DeleteAll`()
BEGIN
  DELETE FROM `MergedJob`;
END//
DROP PROCEDURE IF EXISTS `sp_ReservedWords_GetRow`//
CREATE PROCEDURE `sp_ReservedWords_GetRow`(IN p_Word LONGTEXT)
BEGIN
  SELECT `Word` FROM `ReservedWord` WHERE `Word` = p_Word;
END//
DROP PROCEDURE IF EXISTS `sp_SysVarChangedEntries_Insert`//
CREATE PROCEDURE `sp_SysVarChangedEntries_Insert`(IN p_JobGUID LONGTEXT, IN p_Description LONGTEXT, IN p_Entry_Date_Time DATETIME(3), IN p_Status DECIMAL(18,4), IN p_Color LONGTEXT)
BEGIN
  INSERT INTO `SysVarChangedEntry` (`JobGUID`, `Description`, `Entry_Date_Time`, `Status`, `Color`) VALUES (p_JobGUID, p_Description, p_Entry_Date_Time, p_Status, p_Color);
END//
DROP PROCEDURE IF EXISTS `sp_SysVarChangedEntries_ClearTable`//
CREATE PROCEDURE `sp_SysVarChangedEntries_ClearTable`()
BEGIN
  DELETE FROM `SysVarChangedEntry`;
END//
DROP PROCEDURE IF EXISTS `sp_SysVarChangedEntries_DeleteAll`//
CREATE PROCEDURE `sp_SysVarChangedEntries_DeleteAll`(IN p_JobGUID LONGTEXT)
BEGIN
  DELETE FROM `SysVarChangedEntry` WHERE `JobGUID` = p_JobGUID;
END//
DROP PROCEDURE IF EXISTS `sp_SysVarChangedEntries_UpdateStatus`//
CREATE PROCEDURE `sp_SysVarChangedEntries_UpdateStatus`(IN p_JobGUID LONGTEXT)
BEGIN
  UPDATE `SysVarChangedEntry` SET `Status` = 1 WHERE `JobGUID` = p_JobGUID AND `Status` = 0;
END//
DROP PROCEDURE IF EXISTS `sp_SysVarChangedEntries_UpdateStatusFromOneToTwo`//
CREATE PROCEDURE `sp_SysVarChangedEntries_UpdateStatusFromOneToTwo`(IN p_JobGUID LONGTEXT)
BEGIN
  UPDATE `SysVarChangedEntry` SET `Status` = 2 WHERE `JobGUID` = p_JobGUID AND `Status` = 1;
END//
DROP PROCEDURE IF EXISTS `sp_SysVarChangedEntries_SelectAllStatusOne`//
CREATE PROCEDURE `sp_SysVarChangedEntries_SelectAllStatusOne`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT * FROM `SysVarChangedEntry` WHERE `JobGUID` = p_JobGUID AND `Status` = 1 ORDER BY `id`;
END//
DROP PROCEDURE IF EXISTS `sp_SysVarChangedEntries_SelectDoneRecord`//
CREATE PROCEDURE `sp_SysVarChangedEntries_SelectDoneRecord`(IN p_JobGUID LONGTEXT)
BEGIN
  SELECT * FROM `SysVarChangedEntry` WHERE `JobGUID` = p_JobGUID AND `Status` = 2 ORDER BY `id`;
END//
DELIMITER ;
