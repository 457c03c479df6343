-- The MLA database: every table and column that EvteTor's statements read or write.
-- T-SQL; the SQL Server stand-in in stubs/sqlserver runs it to make a new database.

CREATE TABLE data (
    num int IDENTITY(1,1) PRIMARY KEY,
    engnum nvarchar(50),
    dbdate datetime,
    EXBORE1 float, EXBORE2 float, EXBORE3 float, EXBORE4 float,
    INBORE1 float, INBORE2 float, INBORE3 float, INBORE4 float,
    EXHEAD1 float, EXHEAD2 float, EXHEAD3 float, EXHEAD4 float, EXHEAD5 float, EXHEAD6 float, EXHEAD7 float, EXHEAD8 float,
    INHEAD1 float, INHEAD2 float, INHEAD3 float, INHEAD4 float, INHEAD5 float, INHEAD6 float, INHEAD7 float, INHEAD8 float,
    EXCBASE1 float, EXCBASE2 float, EXCBASE3 float, EXCBASE4 float, EXCBASE5 float, EXCBASE6 float, EXCBASE7 float, EXCBASE8 float,
    INCBASE1 float, INCBASE2 float, INCBASE3 float, INCBASE4 float, INCBASE5 float, INCBASE6 float, INCBASE7 float, INCBASE8 float,
    EXJOUR1 float, EXJOUR2 float, EXJOUR3 float, EXJOUR4 float,
    INJOUR1 float, INJOUR2 float, INJOUR3 float, INJOUR4 float,
    EXCAMJR1 float, EXCAMJR2 float, EXCAMJR3 float, EXCAMJR4 float, EXCAMJR5 float, EXCAMJR6 float, EXCAMJR7 float, EXCAMJR8 float,
    INCAMJR1 float, INCAMJR2 float, INCAMJR3 float, INCAMJR4 float, INCAMJR5 float, INCAMJR6 float, INCAMJR7 float, INCAMJR8 float,
    EXOFFSET1 float, EXOFFSET2 float, EXOFFSET3 float, EXOFFSET4 float, EXOFFSET5 float, EXOFFSET6 float, EXOFFSET7 float, EXOFFSET8 float,
    INOFFSET1 float, INOFFSET2 float, INOFFSET3 float, INOFFSET4 float, INOFFSET5 float, INOFFSET6 float, INOFFSET7 float, INOFFSET8 float,
    EXSHIM1 float, EXSHIM2 float, EXSHIM3 float, EXSHIM4 float, EXSHIM5 float, EXSHIM6 float, EXSHIM7 float, EXSHIM8 float,
    INSHIM1 float, INSHIM2 float, INSHIM3 float, INSHIM4 float, INSHIM5 float, INSHIM6 float, INSHIM7 float, INSHIM8 float,
    EXRANK1 nvarchar(10), EXRANK2 nvarchar(10), EXRANK3 nvarchar(10), EXRANK4 nvarchar(10), EXRANK5 nvarchar(10), EXRANK6 nvarchar(10), EXRANK7 nvarchar(10), EXRANK8 nvarchar(10),
    INRANK1 nvarchar(10), INRANK2 nvarchar(10), INRANK3 nvarchar(10), INRANK4 nvarchar(10), INRANK5 nvarchar(10), INRANK6 nvarchar(10), INRANK7 nvarchar(10), INRANK8 nvarchar(10),
    EXADJUSTMENTRANK1 nvarchar(10), EXADJUSTMENTRANK2 nvarchar(10), EXADJUSTMENTRANK3 nvarchar(10), EXADJUSTMENTRANK4 nvarchar(10), EXADJUSTMENTRANK5 nvarchar(10), EXADJUSTMENTRANK6 nvarchar(10), EXADJUSTMENTRANK7 nvarchar(10), EXADJUSTMENTRANK8 nvarchar(10),
    INADJUSTMENTRANK1 nvarchar(10), INADJUSTMENTRANK2 nvarchar(10), INADJUSTMENTRANK3 nvarchar(10), INADJUSTMENTRANK4 nvarchar(10), INADJUSTMENTRANK5 nvarchar(10), INADJUSTMENTRANK6 nvarchar(10), INADJUSTMENTRANK7 nvarchar(10), INADJUSTMENTRANK8 nvarchar(10),
    EXBORE1ok nvarchar(10), EXBORE2ok nvarchar(10), EXBORE3ok nvarchar(10), EXBORE4ok nvarchar(10),
    INBORE1ok nvarchar(10), INBORE2ok nvarchar(10), INBORE3ok nvarchar(10), INBORE4ok nvarchar(10),
    EXHEAD1ok nvarchar(10), EXHEAD2ok nvarchar(10), EXHEAD3ok nvarchar(10), EXHEAD4ok nvarchar(10), EXHEAD5ok nvarchar(10), EXHEAD6ok nvarchar(10), EXHEAD7ok nvarchar(10), EXHEAD8ok nvarchar(10),
    INHEAD1ok nvarchar(10), INHEAD2ok nvarchar(10), INHEAD3ok nvarchar(10), INHEAD4ok nvarchar(10), INHEAD5ok nvarchar(10), INHEAD6ok nvarchar(10), INHEAD7ok nvarchar(10), INHEAD8ok nvarchar(10),
    EXCBASE1ok nvarchar(10), EXCBASE2ok nvarchar(10), EXCBASE3ok nvarchar(10), EXCBASE4ok nvarchar(10), EXCBASE5ok nvarchar(10), EXCBASE6ok nvarchar(10), EXCBASE7ok nvarchar(10), EXCBASE8ok nvarchar(10),
    INCBASE1ok nvarchar(10), INCBASE2ok nvarchar(10), INCBASE3ok nvarchar(10), INCBASE4ok nvarchar(10), INCBASE5ok nvarchar(10), INCBASE6ok nvarchar(10), INCBASE7ok nvarchar(10), INCBASE8ok nvarchar(10),
    EXJOUR1ok nvarchar(10), EXJOUR2ok nvarchar(10), EXJOUR3ok nvarchar(10), EXJOUR4ok nvarchar(10),
    INJOUR1ok nvarchar(10), INJOUR2ok nvarchar(10), INJOUR3ok nvarchar(10), INJOUR4ok nvarchar(10),
    EXCAMJR1ok nvarchar(10), EXCAMJR2ok nvarchar(10), EXCAMJR3ok nvarchar(10), EXCAMJR4ok nvarchar(10), EXCAMJR5ok nvarchar(10), EXCAMJR6ok nvarchar(10), EXCAMJR7ok nvarchar(10), EXCAMJR8ok nvarchar(10),
    INCAMJR1ok nvarchar(10), INCAMJR2ok nvarchar(10), INCAMJR3ok nvarchar(10), INCAMJR4ok nvarchar(10), INCAMJR5ok nvarchar(10), INCAMJR6ok nvarchar(10), INCAMJR7ok nvarchar(10), INCAMJR8ok nvarchar(10),
    EXSHIM1ok nvarchar(10), EXSHIM2ok nvarchar(10), EXSHIM3ok nvarchar(10), EXSHIM4ok nvarchar(10), EXSHIM5ok nvarchar(10), EXSHIM6ok nvarchar(10), EXSHIM7ok nvarchar(10), EXSHIM8ok nvarchar(10),
    INSHIM1ok nvarchar(10), INSHIM2ok nvarchar(10), INSHIM3ok nvarchar(10), INSHIM4ok nvarchar(10), INSHIM5ok nvarchar(10), INSHIM6ok nvarchar(10), INSHIM7ok nvarchar(10), INSHIM8ok nvarchar(10)
);

CREATE TABLE tblRankCheck (
    num int,
    EngNo nvarchar(50),
    Status nvarchar(1)
);

CREATE TABLE tbRepeatMLARecheck (
    uid int IDENTITY(1,1) PRIMARY KEY,
    engnum nvarchar(50),
    dbdate datetime,
    EXSHIM1 float, EXSHIM2 float, EXSHIM3 float, EXSHIM4 float, EXSHIM5 float, EXSHIM6 float, EXSHIM7 float, EXSHIM8 float,
    INSHIM1 float, INSHIM2 float, INSHIM3 float, INSHIM4 float, INSHIM5 float, INSHIM6 float, INSHIM7 float, INSHIM8 float
);

CREATE TABLE tbRepeatCamshaft (
    uid int IDENTITY(1,1) PRIMARY KEY,
    engnum nvarchar(50),
    dbdate datetime,
    EXCAMJR1 float, EXCAMJR2 float, EXCAMJR3 float, EXCAMJR4 float, EXCAMJR5 float, EXCAMJR6 float, EXCAMJR7 float, EXCAMJR8 float,
    INCAMJR1 float, INCAMJR2 float, INCAMJR3 float, INCAMJR4 float, INCAMJR5 float, INCAMJR6 float, INCAMJR7 float, INCAMJR8 float,
    EXCBASE1 float, EXCBASE2 float, EXCBASE3 float, EXCBASE4 float, EXCBASE5 float, EXCBASE6 float, EXCBASE7 float, EXCBASE8 float,
    INCBASE1 float, INCBASE2 float, INCBASE3 float, INCBASE4 float, INCBASE5 float, INCBASE6 float, INCBASE7 float, INCBASE8 float,
    EXJOUR1 float, EXJOUR2 float, EXJOUR3 float, EXJOUR4 float,
    INJOUR1 float, INJOUR2 float, INJOUR3 float, INJOUR4 float
);

CREATE TABLE tbRepeatHeadHeight (
    uid int IDENTITY(1,1) PRIMARY KEY,
    engnum nvarchar(50),
    dbdate datetime,
    EXHEAD1 float, EXHEAD2 float, EXHEAD3 float, EXHEAD4 float, EXHEAD5 float, EXHEAD6 float, EXHEAD7 float, EXHEAD8 float,
    INHEAD1 float, INHEAD2 float, INHEAD3 float, INHEAD4 float, INHEAD5 float, INHEAD6 float, INHEAD7 float, INHEAD8 float
);

CREATE TABLE tbRepeatHeadBore (
    uid int IDENTITY(1,1) PRIMARY KEY,
    engnum nvarchar(50),
    dbdate datetime,
    EXBORE1 float, EXBORE2 float, EXBORE3 float, EXBORE4 float,
    INBORE1 float, INBORE2 float, INBORE3 float, INBORE4 float
);

CREATE TABLE tbStandard_MLARecheck (
    DBDATE datetime,
    EXSHIM_LSL1 float, EXSHIM_LSL2 float, EXSHIM_LSL3 float, EXSHIM_LSL4 float, EXSHIM_LSL5 float, EXSHIM_LSL6 float, EXSHIM_LSL7 float, EXSHIM_LSL8 float,
    EXSHIM_OFFSET1 float, EXSHIM_OFFSET2 float, EXSHIM_OFFSET3 float, EXSHIM_OFFSET4 float, EXSHIM_OFFSET5 float, EXSHIM_OFFSET6 float, EXSHIM_OFFSET7 float, EXSHIM_OFFSET8 float,
    EXSHIM_USL1 float, EXSHIM_USL2 float, EXSHIM_USL3 float, EXSHIM_USL4 float, EXSHIM_USL5 float, EXSHIM_USL6 float, EXSHIM_USL7 float, EXSHIM_USL8 float,
    INSHIM_LSL1 float, INSHIM_LSL2 float, INSHIM_LSL3 float, INSHIM_LSL4 float, INSHIM_LSL5 float, INSHIM_LSL6 float, INSHIM_LSL7 float, INSHIM_LSL8 float,
    INSHIM_OFFSET1 float, INSHIM_OFFSET2 float, INSHIM_OFFSET3 float, INSHIM_OFFSET4 float, INSHIM_OFFSET5 float, INSHIM_OFFSET6 float, INSHIM_OFFSET7 float, INSHIM_OFFSET8 float,
    INSHIM_USL1 float, INSHIM_USL2 float, INSHIM_USL3 float, INSHIM_USL4 float, INSHIM_USL5 float, INSHIM_USL6 float, INSHIM_USL7 float, INSHIM_USL8 float
);

CREATE TABLE tbStandard_Camshaft (
    DBDATE datetime,
    EXCAMJR_LSL1 float, EXCAMJR_LSL2 float, EXCAMJR_LSL3 float, EXCAMJR_LSL4 float, EXCAMJR_LSL5 float, EXCAMJR_LSL6 float, EXCAMJR_LSL7 float, EXCAMJR_LSL8 float,
    EXCAMJR_OFFSET1 float, EXCAMJR_OFFSET2 float, EXCAMJR_OFFSET3 float, EXCAMJR_OFFSET4 float, EXCAMJR_OFFSET5 float, EXCAMJR_OFFSET6 float, EXCAMJR_OFFSET7 float, EXCAMJR_OFFSET8 float,
    EXCAMJR_USL1 float, EXCAMJR_USL2 float, EXCAMJR_USL3 float, EXCAMJR_USL4 float, EXCAMJR_USL5 float, EXCAMJR_USL6 float, EXCAMJR_USL7 float, EXCAMJR_USL8 float,
    INCAMJR_LSL1 float, INCAMJR_LSL2 float, INCAMJR_LSL3 float, INCAMJR_LSL4 float, INCAMJR_LSL5 float, INCAMJR_LSL6 float, INCAMJR_LSL7 float, INCAMJR_LSL8 float,
    INCAMJR_OFFSET1 float, INCAMJR_OFFSET2 float, INCAMJR_OFFSET3 float, INCAMJR_OFFSET4 float, INCAMJR_OFFSET5 float, INCAMJR_OFFSET6 float, INCAMJR_OFFSET7 float, INCAMJR_OFFSET8 float,
    INCAMJR_USL1 float, INCAMJR_USL2 float, INCAMJR_USL3 float, INCAMJR_USL4 float, INCAMJR_USL5 float, INCAMJR_USL6 float, INCAMJR_USL7 float, INCAMJR_USL8 float,
    EXCBASE_LSL1 float, EXCBASE_LSL2 float, EXCBASE_LSL3 float, EXCBASE_LSL4 float, EXCBASE_LSL5 float, EXCBASE_LSL6 float, EXCBASE_LSL7 float, EXCBASE_LSL8 float,
    EXCBASE_OFFSET1 float, EXCBASE_OFFSET2 float, EXCBASE_OFFSET3 float, EXCBASE_OFFSET4 float, EXCBASE_OFFSET5 float, EXCBASE_OFFSET6 float, EXCBASE_OFFSET7 float, EXCBASE_OFFSET8 float,
    EXCBASE_USL1 float, EXCBASE_USL2 float, EXCBASE_USL3 float, EXCBASE_USL4 float, EXCBASE_USL5 float, EXCBASE_USL6 float, EXCBASE_USL7 float, EXCBASE_USL8 float,
    INCBASE_LSL1 float, INCBASE_LSL2 float, INCBASE_LSL3 float, INCBASE_LSL4 float, INCBASE_LSL5 float, INCBASE_LSL6 float, INCBASE_LSL7 float, INCBASE_LSL8 float,
    INCBASE_OFFSET1 float, INCBASE_OFFSET2 float, INCBASE_OFFSET3 float, INCBASE_OFFSET4 float, INCBASE_OFFSET5 float, INCBASE_OFFSET6 float, INCBASE_OFFSET7 float, INCBASE_OFFSET8 float,
    INCBASE_USL1 float, INCBASE_USL2 float, INCBASE_USL3 float, INCBASE_USL4 float, INCBASE_USL5 float, INCBASE_USL6 float, INCBASE_USL7 float, INCBASE_USL8 float,
    EXJOUR_LSL1 float, EXJOUR_LSL2 float, EXJOUR_LSL3 float, EXJOUR_LSL4 float,
    EXJOUR_OFFSET1 float, EXJOUR_OFFSET2 float, EXJOUR_OFFSET3 float, EXJOUR_OFFSET4 float,
    EXJOUR_USL1 float, EXJOUR_USL2 float, EXJOUR_USL3 float, EXJOUR_USL4 float,
    INJOUR_LSL1 float, INJOUR_LSL2 float, INJOUR_LSL3 float, INJOUR_LSL4 float,
    INJOUR_OFFSET1 float, INJOUR_OFFSET2 float, INJOUR_OFFSET3 float, INJOUR_OFFSET4 float,
    INJOUR_USL1 float, INJOUR_USL2 float, INJOUR_USL3 float, INJOUR_USL4 float
);

CREATE TABLE tbStandard_HeadHeight (
    DBDATE datetime,
    EXHEAD_LSL1 float, EXHEAD_LSL2 float, EXHEAD_LSL3 float, EXHEAD_LSL4 float, EXHEAD_LSL5 float, EXHEAD_LSL6 float, EXHEAD_LSL7 float, EXHEAD_LSL8 float,
    EXHEAD_OFFSET1 float, EXHEAD_OFFSET2 float, EXHEAD_OFFSET3 float, EXHEAD_OFFSET4 float, EXHEAD_OFFSET5 float, EXHEAD_OFFSET6 float, EXHEAD_OFFSET7 float, EXHEAD_OFFSET8 float,
    EXHEAD_USL1 float, EXHEAD_USL2 float, EXHEAD_USL3 float, EXHEAD_USL4 float, EXHEAD_USL5 float, EXHEAD_USL6 float, EXHEAD_USL7 float, EXHEAD_USL8 float,
    INHEAD_LSL1 float, INHEAD_LSL2 float, INHEAD_LSL3 float, INHEAD_LSL4 float, INHEAD_LSL5 float, INHEAD_LSL6 float, INHEAD_LSL7 float, INHEAD_LSL8 float,
    INHEAD_OFFSET1 float, INHEAD_OFFSET2 float, INHEAD_OFFSET3 float, INHEAD_OFFSET4 float, INHEAD_OFFSET5 float, INHEAD_OFFSET6 float, INHEAD_OFFSET7 float, INHEAD_OFFSET8 float,
    INHEAD_USL1 float, INHEAD_USL2 float, INHEAD_USL3 float, INHEAD_USL4 float, INHEAD_USL5 float, INHEAD_USL6 float, INHEAD_USL7 float, INHEAD_USL8 float
);

CREATE TABLE tbStandard_HeadBore (
    DBDATE datetime,
    EXBORE_LSL1 float, EXBORE_LSL2 float, EXBORE_LSL3 float, EXBORE_LSL4 float,
    EXBORE_OFFSET1 float, EXBORE_OFFSET2 float, EXBORE_OFFSET3 float, EXBORE_OFFSET4 float,
    EXBORE_USL1 float, EXBORE_USL2 float, EXBORE_USL3 float, EXBORE_USL4 float,
    INBORE_LSL1 float, INBORE_LSL2 float, INBORE_LSL3 float, INBORE_LSL4 float,
    INBORE_OFFSET1 float, INBORE_OFFSET2 float, INBORE_OFFSET3 float, INBORE_OFFSET4 float,
    INBORE_USL1 float, INBORE_USL2 float, INBORE_USL3 float, INBORE_USL4 float
);
