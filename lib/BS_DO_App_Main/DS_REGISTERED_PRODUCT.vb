''' <summary>The typed data set of the REGISTERED_PRODUCT table.</summary>
Public Class DS_REGISTERED_PRODUCT
    Inherits DataSet
    ''' <summary>
    ''' The ReadOnly field is created before the constructor runs. The constructor adds it as the
    ''' data set's only table, and DS_Table builds its rows as REGISTERED_PRODUCTRow.
    ''' </summary>
    Public ReadOnly REGISTERED_PRODUCT As New DS_Table(Of REGISTERED_PRODUCTRow)("REGISTERED_PRODUCT")

    ''' <summary>
    ''' Only registers the table. Its columns are not defined here, so every column a getter below
    ''' names must already be in the table when the getter runs.
    ''' </summary>
    Public Sub New()
        Tables.Add(REGISTERED_PRODUCT)
    End Sub

    Public Class REGISTERED_PRODUCTRow
        Inherits DataRow

        ''' <summary>
        ''' DS_Table's NewRowFromBuilder creates each row through Activator, passing only the
        ''' DataRowBuilder, so renaming, hiding or adding parameters to this constructor breaks row
        ''' creation.
        ''' </summary>
        Public Sub New(ByVal vobjBuilder As DataRowBuilder)
            MyBase.New(vobjBuilder)
        End Sub

        ''' <summary>
        ''' Each getter returns the stored value as Object, without conversion, so a null value
        ''' comes back as DBNull.Value rather than Nothing. The DataRow indexer throws
        ''' ArgumentException when the column is not in the table.
        ''' </summary>
        Public ReadOnly Property APPLICATION_CONTACTED_FIRST() As Object
            Get
                Return Me("APPLICATION_CONTACTED_FIRST")
            End Get
        End Property

        ''' <summary>
        ''' Pairs with the getter above: it is true exactly when that value is DBNull. Call it
        ''' before casting the getter's result to a date, number or string, since such casts fail on
        ''' DBNull.
        ''' </summary>
        Public Function IsAPPLICATION_CONTACTED_FIRSTNull() As Boolean
            Return IsNull("APPLICATION_CONTACTED_FIRST")
        End Function

        Public ReadOnly Property APPLICATION_CONTACTED_LAST() As Object
            Get
                Return Me("APPLICATION_CONTACTED_LAST")
            End Get
        End Property

        Public Function IsAPPLICATION_CONTACTED_LASTNull() As Boolean
            Return IsNull("APPLICATION_CONTACTED_LAST")
        End Function

        ''' <summary>
        ''' The NOTIMES getter returns the value untyped. Any arithmetic on it needs a conversion,
        ''' and that conversion fails when IsAPPLICATION_CONTACTED_NOTIMESNull is true.
        ''' </summary>
        Public ReadOnly Property APPLICATION_CONTACTED_NOTIMES() As Object
            Get
                Return Me("APPLICATION_CONTACTED_NOTIMES")
            End Get
        End Property

        Public Function IsAPPLICATION_CONTACTED_NOTIMESNull() As Boolean
            Return IsNull("APPLICATION_CONTACTED_NOTIMES")
        End Function

        ''' <summary>
        ''' The flag getters return stored values untyped. This code does not fix their type, so
        ''' compare them against whatever the filled column holds, after ruling out DBNull.
        ''' </summary>
        Public ReadOnly Property APPLICATION_FLAG_AUTODOWNLOAD() As Object
            Get
                Return Me("APPLICATION_FLAG_AUTODOWNLOAD")
            End Get
        End Property

        Public Function IsAPPLICATION_FLAG_AUTODOWNLOADNull() As Boolean
            Return IsNull("APPLICATION_FLAG_AUTODOWNLOAD")
        End Function

        Public ReadOnly Property APPLICATION_INSTALLED_DATE() As Object
            Get
                Return Me("APPLICATION_INSTALLED_DATE")
            End Get
        End Property

        Public Function IsAPPLICATION_INSTALLED_DATENull() As Boolean
            Return IsNull("APPLICATION_INSTALLED_DATE")
        End Function

        Public ReadOnly Property APPLICATION_INSTALLED_NOTIMES() As Object
            Get
                Return Me("APPLICATION_INSTALLED_NOTIMES")
            End Get
        End Property

        Public Function IsAPPLICATION_INSTALLED_NOTIMESNull() As Boolean
            Return IsNull("APPLICATION_INSTALLED_NOTIMES")
        End Function

        ''' <summary>
        ''' The two version getters are independent columns. Nothing here compares them, so any
        ''' ordering between current and most recent is left to the caller.
        ''' </summary>
        Public ReadOnly Property APPLICATION_VERSION_CURRENT() As Object
            Get
                Return Me("APPLICATION_VERSION_CURRENT")
            End Get
        End Property

        Public Function IsAPPLICATION_VERSION_CURRENTNull() As Boolean
            Return IsNull("APPLICATION_VERSION_CURRENT")
        End Function

        Public ReadOnly Property APPLICATION_VERSION_MOSTRECENT() As Object
            Get
                Return Me("APPLICATION_VERSION_MOSTRECENT")
            End Get
        End Property

        Public Function IsAPPLICATION_VERSION_MOSTRECENTNull() As Boolean
            Return IsNull("APPLICATION_VERSION_MOSTRECENT")
        End Function

        ''' <summary>
        ''' The SERVICES_FLAG getters each have an Is...Null partner, as every getter here does up
        ''' to USER_NOSUPPORTHOURS_USED.
        ''' </summary>
        Public ReadOnly Property SERVICES_FLAG_BACKUP() As Object
            Get
                Return Me("SERVICES_FLAG_BACKUP")
            End Get
        End Property

        Public Function IsSERVICES_FLAG_BACKUPNull() As Boolean
            Return IsNull("SERVICES_FLAG_BACKUP")
        End Function

        Public ReadOnly Property SERVICES_FLAG_GIS() As Object
            Get
                Return Me("SERVICES_FLAG_GIS")
            End Get
        End Property

        Public Function IsSERVICES_FLAG_GISNull() As Boolean
            Return IsNull("SERVICES_FLAG_GIS")
        End Function

        Public ReadOnly Property SERVICES_FLAG_SUPPORT() As Object
            Get
                Return Me("SERVICES_FLAG_SUPPORT")
            End Get
        End Property

        Public Function IsSERVICES_FLAG_SUPPORTNull() As Boolean
            Return IsNull("SERVICES_FLAG_SUPPORT")
        End Function

        ''' <summary>
        ''' The level is stored as its own column, and no check ties it to SERVICES_FLAG_SUPPORT, so
        ''' either can be null while the other is set.
        ''' </summary>
        Public ReadOnly Property SERVICES_FLAG_SUPPORT_LEVEL() As Object
            Get
                Return Me("SERVICES_FLAG_SUPPORT_LEVEL")
            End Get
        End Property

        Public Function IsSERVICES_FLAG_SUPPORT_LEVELNull() As Boolean
            Return IsNull("SERVICES_FLAG_SUPPORT_LEVEL")
        End Function

        Public ReadOnly Property SERVICES_FLAG_UPDATE() As Object
            Get
                Return Me("SERVICES_FLAG_UPDATE")
            End Get
        End Property

        Public Function IsSERVICES_FLAG_UPDATENull() As Boolean
            Return IsNull("SERVICES_FLAG_UPDATE")
        End Function

        Public ReadOnly Property SERVICES_FLAG_WEATHER() As Object
            Get
                Return Me("SERVICES_FLAG_WEATHER")
            End Get
        End Property

        Public Function IsSERVICES_FLAG_WEATHERNull() As Boolean
            Return IsNull("SERVICES_FLAG_WEATHER")
        End Function

        Public ReadOnly Property USER_FIRSTCONTACTED() As Object
            Get
                Return Me("USER_FIRSTCONTACTED")
            End Get
        End Property

        Public Function IsUSER_FIRSTCONTACTEDNull() As Boolean
            Return IsNull("USER_FIRSTCONTACTED")
        End Function

        ''' <summary>
        ''' USER_ID may be null as far as this row class goes; check IsUSER_IDNull before using it
        ''' as a value.
        ''' </summary>
        Public ReadOnly Property USER_ID() As Object
            Get
                Return Me("USER_ID")
            End Get
        End Property

        Public Function IsUSER_IDNull() As Boolean
            Return IsNull("USER_ID")
        End Function

        Public ReadOnly Property USER_LASTCONTACTED() As Object
            Get
                Return Me("USER_LASTCONTACTED")
            End Get
        End Property

        Public Function IsUSER_LASTCONTACTEDNull() As Boolean
            Return IsNull("USER_LASTCONTACTED")
        End Function

        ''' <summary>
        ''' Total and used hours are separate columns. Nothing here checks that used stays within
        ''' total, and either may be DBNull.
        ''' </summary>
        Public ReadOnly Property USER_NOSUPPORTHOURS_TOTAL() As Object
            Get
                Return Me("USER_NOSUPPORTHOURS_TOTAL")
            End Get
        End Property

        Public Function IsUSER_NOSUPPORTHOURS_TOTALNull() As Boolean
            Return IsNull("USER_NOSUPPORTHOURS_TOTAL")
        End Function

        Public ReadOnly Property USER_NOSUPPORTHOURS_USED() As Object
            Get
                Return Me("USER_NOSUPPORTHOURS_USED")
            End Get
        End Property

        Public Function IsUSER_NOSUPPORTHOURS_USEDNull() As Boolean
            Return IsNull("USER_NOSUPPORTHOURS_USED")
        End Function

        ''' <summary>
        ''' PRODUCT_GUID_DATE_GENERATED has no Is...Null partner, so callers test the returned
        ''' Object against DBNull.Value themselves.
        ''' </summary>
        Public ReadOnly Property PRODUCT_GUID_DATE_GENERATED() As Object
            Get
                Return Me("PRODUCT_GUID_DATE_GENERATED")
            End Get
        End Property

        ''' <summary>
        ''' PRODUCT_TYPE_ID likewise has no null test here. It is returned untyped, like the other
        ''' getters.
        ''' </summary>
        Public ReadOnly Property PRODUCT_TYPE_ID() As Object
            Get
                Return Me("PRODUCT_TYPE_ID")
            End Get
        End Property
    End Class
End Class
