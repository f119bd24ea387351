Public Enum eApplication
    PMClient = 1
    PMKiosk = 2
End Enum

Public Enum eModule
    ''' <summary>
    ''' Unknown is 0, the value of an unassigned eModule variable.
    ''' </summary>
    Unknown = 0
    Shell = 1
    Demand = 2
    DMS = 3
    Supply = 4
    Procurement = 5
    GoodsIntake = 6
    QualityControl = 7
    SalesOrders = 8
    Dispatch = 9
    StockControl = 10
    FDS = 11
    Production = 12
    Complaints = 13
    DNS = 14
    ' Other names callers use for the modules above.
    BlackBook = DMS
    DataManagement = FDS
    FieldDataSheet = DNS
End Enum

Public Enum eErrorLevel
    Low = 1
    Medium = 2
    High = 3
    ' Other names callers use for the three levels above.
    Lo = Low
    Warning = Low
    Normal = Low
    Med = Medium
    [Error] = Medium
    Err = Medium
    NormalErr = Medium
    NormalError = Medium
    ProjectError = Medium
    Hi = High
    Critical = High
    Severe = High
    SysErr = High
    HighPriorityError = High
    Termination = High
End Enum

Public Enum eAuthenticationMode
    SQLAuth = 1
    WindowsAuth = 2
End Enum

''' <summary>
''' Values group by tens: 0-2 buttons, 11-13 client screens, 21-23 kiosk screens. The units digit
''' gives add, edit, delete.
''' </summary>
Public Enum ePermissionType
    ToolbarButton = 0       'Non hierarchical toolbar button
    ToolbarMenuItem = 1
    KioskButton = 2
    Notification = 10       'Access to notifications in the shell
    ClientScreenAdd = 11  'Add new data
    ClientScreenEdit = 12 'Edit existing data
    ClientScreenDelete = 13 'Delete data
    KioskScreenAdd = 21  'Add new data
    KioskScreenEdit = 22 'Edit existing data
    KioskScreenDelete = 23 'Delete data
End Enum
