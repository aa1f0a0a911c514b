Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Briveto.Core.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property ID_BUTTON_CREATE_CSV() As String
            Get
                Return ResourceManager.GetString("ID_BUTTON_CREATE_CSV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_BUTTON_END() As String
            Get
                Return ResourceManager.GetString("ID_BUTTON_END", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_BUTTON_OK() As String
            Get
                Return ResourceManager.GetString("ID_BUTTON_OK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_BUTTON_OPEN() As String
            Get
                Return ResourceManager.GetString("ID_BUTTON_OPEN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_BUTTON_PRINT() As String
            Get
                Return ResourceManager.GetString("ID_BUTTON_PRINT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_BUTTON_READ_START() As String
            Get
                Return ResourceManager.GetString("ID_BUTTON_READ_START", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_BUTTON_STOP() As String
            Get
                Return ResourceManager.GetString("ID_BUTTON_STOP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_BUTTON_WRITE_START() As String
            Get
                Return ResourceManager.GetString("ID_BUTTON_WRITE_START", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CHECKBOX_MONTH() As String
            Get
                Return ResourceManager.GetString("ID_CHECKBOX_MONTH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_COMBO_CP_PMD47A() As String
            Get
                Return ResourceManager.GetString("ID_COMBO_CP_PMD47A", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_COMBO_CP_PMD47B() As String
            Get
                Return ResourceManager.GetString("ID_COMBO_CP_PMD47B", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_COMBO_CP_PMD47C() As String
            Get
                Return ResourceManager.GetString("ID_COMBO_CP_PMD47C", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_COMBO_CP_PROMPT() As String
            Get
                Return ResourceManager.GetString("ID_COMBO_CP_PROMPT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_COMBO_WORK_DATA_GET_PMD47AB() As String
            Get
                Return ResourceManager.GetString("ID_COMBO_WORK_DATA_GET_PMD47AB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_COMBO_WORK_DATA_GET_PMD47C() As String
            Get
                Return ResourceManager.GetString("ID_COMBO_WORK_DATA_GET_PMD47C", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_COMBO_WORK_DATA_UPLOAD() As String
            Get
                Return ResourceManager.GetString("ID_COMBO_WORK_DATA_UPLOAD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_COMBO_WORK_FIRMWARE_UPLOAD() As String
            Get
                Return ResourceManager.GetString("ID_COMBO_WORK_FIRMWARE_UPLOAD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_COMBO_WORK_PROMPT() As String
            Get
                Return ResourceManager.GetString("ID_COMBO_WORK_PROMPT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_100M3() As String
            Get
                Return ResourceManager.GetString("ID_CSV_100M3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_10MINUTES() As String
            Get
                Return ResourceManager.GetString("ID_CSV_10MINUTES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_10SECOND() As String
            Get
                Return ResourceManager.GetString("ID_CSV_10SECOND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_150M3() As String
            Get
                Return ResourceManager.GetString("ID_CSV_150M3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_1MINUTE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_1MINUTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_20M3() As String
            Get
                Return ResourceManager.GetString("ID_CSV_20M3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_300() As String
            Get
                Return ResourceManager.GetString("ID_CSV_300", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_440() As String
            Get
                Return ResourceManager.GetString("ID_CSV_440", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_50M3() As String
            Get
                Return ResourceManager.GetString("ID_CSV_50M3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ADDGAS_CONS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ADDGAS_CONS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ADDITION_THIRTY_MINUTES() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ADDITION_THIRTY_MINUTES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ADDTION_BUY_GENE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ADDTION_BUY_GENE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ADDTION_CONG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ADDTION_CONG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ADDTION_GAS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ADDTION_GAS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ADDTION_GENE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ADDTION_GENE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ADDTION_OUTSIDE_GENE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ADDTION_OUTSIDE_GENE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ADDTION_SELL_GENE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ADDTION_SELL_GENE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ADDTION_WATER() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ADDTION_WATER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ADDWATER_CONS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ADDWATER_CONS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ALLWAYS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ALLWAYS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ATTACH_EQUIP() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ATTACH_EQUIP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_AVAILABLE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_AVAILABLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_AVERAGE_HUMIDITY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_AVERAGE_HUMIDITY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BACKRIGHT_STATE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BACKRIGHT_STATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BACKRIGHT_TIME() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BACKRIGHT_TIME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BASIC_OFFSET() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BASIC_OFFSET", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BEFOR_DAY_ADDTION() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BEFOR_DAY_ADDTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BEFORE_MONTH_ADDTION() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BEFORE_MONTH_ADDTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BIG_CAPACITY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BIG_CAPACITY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BIGINING() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BIGINING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BRIGHT_REGULATION() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BRIGHT_REGULATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BRIGHT_REGULATION_BRIGHT() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BRIGHT_REGULATION_BRIGHT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BRIGHT_REGULATION_DARK() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BRIGHT_REGULATION_DARK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BRIGHT_REGULATION_NORMAL() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BRIGHT_REGULATION_NORMAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BUY_GENE_SCALL() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BUY_GENE_SCALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_BUY_MOMENT() As String
            Get
                Return ResourceManager.GetString("ID_CSV_BUY_MOMENT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_CALIBRATION() As String
            Get
                Return ResourceManager.GetString("ID_CSV_CALIBRATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_CHECKCOAD() As String
            Get
                Return ResourceManager.GetString("ID_CSV_CHECKCOAD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_CHILD() As String
            Get
                Return ResourceManager.GetString("ID_CSV_CHILD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_CHILD_DISPLAY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_CHILD_DISPLAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_CHILD_INIT_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_CHILD_INIT_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_CONGRATULATION_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_CONGRATULATION_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_CONN_MACHINE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_CONN_MACHINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_CONN_MACHINE_COMPOSE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_CONN_MACHINE_COMPOSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_CONSUME_SCALE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_CONSUME_SCALE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_CURRENT_VALUE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_CURRENT_VALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_DATA_ERROR() As String
            Get
                Return ResourceManager.GetString("ID_CSV_DATA_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_DAY_MONITOR_GRAPH() As String
            Get
                Return ResourceManager.GetString("ID_CSV_DAY_MONITOR_GRAPH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_DEFOULTGATEWAY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_DEFOULTGATEWAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_DEMODATA() As String
            Get
                Return ResourceManager.GetString("ID_CSV_DEMODATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_DHCPSERVER_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_DHCPSERVER_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_DIFF_ELE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_DIFF_ELE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_DIFF_GAS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_DIFF_GAS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_DIFF_WATER() As String
            Get
                Return ResourceManager.GetString("ID_CSV_DIFF_WATER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_DISP() As String
            Get
                Return ResourceManager.GetString("ID_CSV_DISP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_DISP_STYLE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_DISP_STYLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_DNSSERVER() As String
            Get
                Return ResourceManager.GetString("ID_CSV_DNSSERVER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_DURRING_DAY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_DURRING_DAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_EEPROM_ADDRESS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_EEPROM_ADDRESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_EEPROMVER() As String
            Get
                Return ResourceManager.GetString("ID_CSV_EEPROMVER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ELE_TARGETVALUE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ELE_TARGETVALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ENCHANT() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ENCHANT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ENCHANT_2() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ENCHANT_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ENCHANT_CT() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ENCHANT_CT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ENE_CONSERVATION() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ENE_CONSERVATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_FILE_TYPE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_FILE_TYPE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_FORTY_DEGRESS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_FORTY_DEGRESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GAS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GAS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GAS_CONS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GAS_CONS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GAS_EVENT_RECORD() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GAS_EVENT_RECORD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GAS_IDEA_COUNTER() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GAS_IDEA_COUNTER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GAS_INFO_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GAS_INFO_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GAS_SCALL() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GAS_SCALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GAS_TARGETVALUE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GAS_TARGETVALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GAS_WATER_SEND() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GAS_WATER_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GASSEUNSOR_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GASSEUNSOR_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GENE_EVENT_RECORD() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GENE_EVENT_RECORD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GENE_IDEA_COUNTER() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GENE_IDEA_COUNTER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GENE_INFO_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GENE_INFO_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GENE_INPUT_NONE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GENE_INPUT_NONE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GENE_MOMENT() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GENE_MOMENT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GENEANNI_EVENT_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GENEANNI_EVENT_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GENEEND_EVENT_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GENEEND_EVENT_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GENERATE_GRAPH() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GENERATE_GRAPH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GENERATE_MECHANISM() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GENERATE_MECHANISM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GENERATE_SCALL() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GENERATE_SCALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GENESTART_EVENT_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GENESTART_EVENT_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_GRAPH_DISP_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_GRAPH_DISP_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_HORIZON() As String
            Get
                Return ResourceManager.GetString("ID_CSV_HORIZON", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_HUMIDITY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_HUMIDITY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ILLUMINATE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ILLUMINATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_IMAGE_CHANGE_ENDTIME() As String
            Get
                Return ResourceManager.GetString("ID_CSV_IMAGE_CHANGE_ENDTIME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_IMAGE_CHANGE_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_IMAGE_CHANGE_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_IMAGE_CHANGE_STRATTIME() As String
            Get
                Return ResourceManager.GetString("ID_CSV_IMAGE_CHANGE_STRATTIME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_INDEIVIDUAL() As String
            Get
                Return ResourceManager.GetString("ID_CSV_INDEIVIDUAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_INHABITABLE_AREA() As String
            Get
                Return ResourceManager.GetString("ID_CSV_INHABITABLE_AREA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_INITIAL_SETTING() As String
            Get
                Return ResourceManager.GetString("ID_CSV_INITIAL_SETTING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_INPUT_NONE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_INPUT_NONE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_INPUT_SETTING() As String
            Get
                Return ResourceManager.GetString("ID_CSV_INPUT_SETTING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_INTERNET_SETTING() As String
            Get
                Return ResourceManager.GetString("ID_CSV_INTERNET_SETTING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_INVALIDITY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_INVALIDITY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_IPADDRESS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_IPADDRESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_LARGE_VOLUME() As String
            Get
                Return ResourceManager.GetString("ID_CSV_LARGE_VOLUME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_LASTOPERATION_DAY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_LASTOPERATION_DAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_LATEST_ADDTION_VALUE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_LATEST_ADDTION_VALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_LATEST_DAY_VALUE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_LATEST_DAY_VALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_LATEST_MONTH_VALUE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_LATEST_MONTH_VALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_LATEST_YEAR_VALUE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_LATEST_YEAR_VALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_LATEST30MIN_DATE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_LATEST30MIN_DATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_LATESTERROR_NO() As String
            Get
                Return ResourceManager.GetString("ID_CSV_LATESTERROR_NO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_MAX_HUMIDITY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_MAX_HUMIDITY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_MAX_TEMPERATURE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_MAX_TEMPERATURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_MIDDLE_VOLUME() As String
            Get
                Return ResourceManager.GetString("ID_CSV_MIDDLE_VOLUME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_MIN_HUMIDITY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_MIN_HUMIDITY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_MIN_TEMPERATURE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_MIN_TEMPERATURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_MODEL() As String
            Get
                Return ResourceManager.GetString("ID_CSV_MODEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_MONTH_MONITOR_GRAPH() As String
            Get
                Return ResourceManager.GetString("ID_CSV_MONTH_MONITOR_GRAPH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_MUFFLER() As String
            Get
                Return ResourceManager.GetString("ID_CSV_MUFFLER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_MULTI_RESPECT() As String
            Get
                Return ResourceManager.GetString("ID_CSV_MULTI_RESPECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_MULTI_RESPECT_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_MULTI_RESPECT_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_NO_BIGINING() As String
            Get
                Return ResourceManager.GetString("ID_CSV_NO_BIGINING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_NODISP() As String
            Get
                Return ResourceManager.GetString("ID_CSV_NODISP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_NONE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_NONE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_OFF() As String
            Get
                Return ResourceManager.GetString("ID_CSV_OFF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_ON() As String
            Get
                Return ResourceManager.GetString("ID_CSV_ON", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_OPERATE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_OPERATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_OPERATESTART_DAY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_OPERATESTART_DAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_OUTGENE_MOMENT() As String
            Get
                Return ResourceManager.GetString("ID_CSV_OUTGENE_MOMENT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_OUTSIDDE_GENE_CAPA() As String
            Get
                Return ResourceManager.GetString("ID_CSV_OUTSIDDE_GENE_CAPA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_OUTSIDE_GENEFLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_OUTSIDE_GENEFLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_OUTSIDE_GENERATE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_OUTSIDE_GENERATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PARENTS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PARENTS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PARENTS_SELECT() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PARENTS_SELECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PASTERROR() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PASTERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PAWACON() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PAWACON", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PAWACON_1() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PAWACON_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PAWACON_2() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PAWACON_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PEAK_GENERATE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PEAK_GENERATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PEAK_MONTH_DAY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PEAK_MONTH_DAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PEAK_TIME() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PEAK_TIME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PEAK_YEAR_MONTH() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PEAK_YEAR_MONTH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PLOXYSERVER() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PLOXYSERVER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_POSSIBLE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_POSSIBLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PSEUD_BATTERY_ANGLE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PSEUD_BATTERY_ANGLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PSEUD_BATTERY_AZUMITH() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PSEUD_BATTERY_AZUMITH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_PUBLIC_INDUSTORY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_PUBLIC_INDUSTORY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_REALY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_REALY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_RECV_PROBABILITY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_RECV_PROBABILITY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_REGULARCHECK_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_REGULARCHECK_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_RELAY_MACHINE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_RELAY_MACHINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_RERAY_EXIST() As String
            Get
                Return ResourceManager.GetString("ID_CSV_RERAY_EXIST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_RERAY_NONE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_RERAY_NONE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SELL_GENE_SCALL() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SELL_GENE_SCALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SELL_MOMENT() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SELL_MOMENT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SEND_ATTRIBUTE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SEND_ATTRIBUTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SENDSENSOUR_CAPA() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SENDSENSOUR_CAPA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SET_END() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SET_END", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SETTING_DAY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SETTING_DAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SETTING_STATE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SETTING_STATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SHORT_ADDRESS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SHORT_ADDRESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SINGLE_RESPECT() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SINGLE_RESPECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SMALL_VOLUME() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SMALL_VOLUME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SOLAR_CAPA() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SOLAR_CAPA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SOUTH() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SOUTH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SOUTHWEST() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SOUTHWEST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_STANDARD() As String
            Get
                Return ResourceManager.GetString("ID_CSV_STANDARD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_STANDARD_SEND() As String
            Get
                Return ResourceManager.GetString("ID_CSV_STANDARD_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SUBNETMASK() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SUBNETMASK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_SYSTEM_SETTING() As String
            Get
                Return ResourceManager.GetString("ID_CSV_SYSTEM_SETTING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TEMPERATURE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TEMPERATURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TEN_DEGRESS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TEN_DEGRESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TERM() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TERM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TERM_VERSION() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TERM_VERSION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TERMEND() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TERMEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TERMEND_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TERMEND_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_THIRTY_DEGRESS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_THIRTY_DEGRESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TIME() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TIME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TOTAL() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TOTAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TOTAL30DIFF() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TOTAL30DIFF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TOTALDIFF_DAY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TOTALDIFF_DAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TOTALDIFF_MONTH() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TOTALDIFF_MONTH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TOUCHPANEL_1() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TOUCHPANEL_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TOUCHPANEL_2() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TOUCHPANEL_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TOUCHPANEL_3() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TOUCHPANEL_3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TOUCHPANEL_4() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TOUCHPANEL_4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TVOUTPUT_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TVOUTPUT_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_TWENTY_DEGRESS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_TWENTY_DEGRESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_UNITY_ENERGY() As String
            Get
                Return ResourceManager.GetString("ID_CSV_UNITY_ENERGY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_VERSION() As String
            Get
                Return ResourceManager.GetString("ID_CSV_VERSION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_VIRTUAL_NAVI() As String
            Get
                Return ResourceManager.GetString("ID_CSV_VIRTUAL_NAVI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_VIRTUAL_ROOF_ANGLE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_VIRTUAL_ROOF_ANGLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_VIRTUAL_ROOF_AZUMITH() As String
            Get
                Return ResourceManager.GetString("ID_CSV_VIRTUAL_ROOF_AZUMITH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_VIRTUALNAVI_SETTING() As String
            Get
                Return ResourceManager.GetString("ID_CSV_VIRTUALNAVI_SETTING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_VIRTUALNAVI_VALID() As String
            Get
                Return ResourceManager.GetString("ID_CSV_VIRTUALNAVI_VALID", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_VOLUME() As String
            Get
                Return ResourceManager.GetString("ID_CSV_VOLUME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WALLPAPER_1() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WALLPAPER_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WALLPAPER_2() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WALLPAPER_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WALLPAPER_3() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WALLPAPER_3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WALLPAPER_4() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WALLPAPER_4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WALLPAPER_5() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WALLPAPER_5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WALLPAPER_SELECT() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WALLPAPER_SELECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WATER() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WATER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WATER_CONS() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WATER_CONS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WATER_EVENT_RECORD() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WATER_EVENT_RECORD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WATER_IDEA_COUNTER() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WATER_IDEA_COUNTER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WATER_INFO_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WATER_INFO_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WATER_SCALL() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WATER_SCALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WATER_TARGETVALUE() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WATER_TARGETVALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_WATERSENSOUR_FLAG() As String
            Get
                Return ResourceManager.GetString("ID_CSV_WATERSENSOUR_FLAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_CSV_YEAR_MONITOR_GRAPH() As String
            Get
                Return ResourceManager.GetString("ID_CSV_YEAR_MONITOR_GRAPH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_DATE() As String
            Get
                Return ResourceManager.GetString("ID_DATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_DATE_DAY() As String
            Get
                Return ResourceManager.GetString("ID_DATE_DAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_ADDGENE() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_ADDGENE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_CONNECT() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_CONNECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_CREATE_CSV() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_CREATE_CSV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_DATAWRITE() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_DATAWRITE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_DATE() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_DATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_EXIT() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_EXIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_EXTENSION_FIRST() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_EXTENSION_FIRST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_EXTENSION_LAST() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_EXTENSION_LAST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_FAIL_CREATE_PICTURE() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_FAIL_CREATE_PICTURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_FAIL_SAVE_PICTURE() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_FAIL_SAVE_PICTURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_FILESIZE() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_FILESIZE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_GRAPH_COMPARE() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_GRAPH_COMPARE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_GRAPH_DATE() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_GRAPH_DATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_GRAPH_SET() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_GRAPH_SET", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_LOADFILE() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_LOADFILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_NO_FILE() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_NO_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_NO_INIFILE() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_NO_INIFILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_NO_READ() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_NO_READ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_NOT_PORTOPEN() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_NOT_PORTOPEN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_OPEN_EXTENSION_FIRST() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_OPEN_EXTENSION_FIRST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_OPEN_EXTENSION_LAST() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_OPEN_EXTENSION_LAST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_OS_NOT_SUPPORTED() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_OS_NOT_SUPPORTED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_PORT_OPEN() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_PORT_OPEN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_READONLY() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_READONLY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_RESTART() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_RESTART", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_TIMEOUT() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_TIMEOUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_TITLE() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_ERROR_MSG_TRANSMIT() As String
            Get
                Return ResourceManager.GetString("ID_ERROR_MSG_TRANSMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_EXPLANATORY_CONSUME() As String
            Get
                Return ResourceManager.GetString("ID_EXPLANATORY_CONSUME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_EXPLANATORY_GENERATE() As String
            Get
                Return ResourceManager.GetString("ID_EXPLANATORY_GENERATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILE_EXETEND_CSV() As String
            Get
                Return ResourceManager.GetString("ID_FILE_EXETEND_CSV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILE_EXTEND_BIN() As String
            Get
                Return ResourceManager.GetString("ID_FILE_EXTEND_BIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILE_EXTENSION_BMP() As String
            Get
                Return ResourceManager.GetString("ID_FILE_EXTENSION_BMP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILE_EXTENSION_GIF() As String
            Get
                Return ResourceManager.GetString("ID_FILE_EXTENSION_GIF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILE_EXTENSION_JPG() As String
            Get
                Return ResourceManager.GetString("ID_FILE_EXTENSION_JPG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILE_TYPE_CSV() As String
            Get
                Return ResourceManager.GetString("ID_FILE_TYPE_CSV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILE_TYPE_WRITE() As String
            Get
                Return ResourceManager.GetString("ID_FILE_TYPE_WRITE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILENAME_CSV() As String
            Get
                Return ResourceManager.GetString("ID_FILENAME_CSV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILENAME_GEN() As String
            Get
                Return ResourceManager.GetString("ID_FILENAME_GEN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILENAME_INTERM_FILE1() As String
            Get
                Return ResourceManager.GetString("ID_FILENAME_INTERM_FILE1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILENAME_INTERM_FILE1_B() As String
            Get
                Return ResourceManager.GetString("ID_FILENAME_INTERM_FILE1_B", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILENAME_INTERM_FILE2() As String
            Get
                Return ResourceManager.GetString("ID_FILENAME_INTERM_FILE2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILENAME_INTERM_FILE2_B() As String
            Get
                Return ResourceManager.GetString("ID_FILENAME_INTERM_FILE2_B", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILENAME_INTERM_FILE3() As String
            Get
                Return ResourceManager.GetString("ID_FILENAME_INTERM_FILE3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILENAME_SAVE() As String
            Get
                Return ResourceManager.GetString("ID_FILENAME_SAVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FILENAME_TEMP() As String
            Get
                Return ResourceManager.GetString("ID_FILENAME_TEMP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FORM_TITLE_ELECTRIC() As String
            Get
                Return ResourceManager.GetString("ID_FORM_TITLE_ELECTRIC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FORM_TITLE_MAINTENANCE() As String
            Get
                Return ResourceManager.GetString("ID_FORM_TITLE_MAINTENANCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_FRAME_ECONAVI() As String
            Get
                Return ResourceManager.GetString("ID_FRAME_ECONAVI", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRAPH_MCONSUME() As String
            Get
                Return ResourceManager.GetString("ID_GRAPH_MCONSUME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRAPH_MGENERATE() As String
            Get
                Return ResourceManager.GetString("ID_GRAPH_MGENERATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRAPH_MONTH() As String
            Get
                Return ResourceManager.GetString("ID_GRAPH_MONTH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRAPH_NO_APPOINT() As String
            Get
                Return ResourceManager.GetString("ID_GRAPH_NO_APPOINT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRAPH_TITLE() As String
            Get
                Return ResourceManager.GetString("ID_GRAPH_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRAPH_TITLE1() As String
            Get
                Return ResourceManager.GetString("ID_GRAPH_TITLE1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRAPH_TITLE2() As String
            Get
                Return ResourceManager.GetString("ID_GRAPH_TITLE2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRAPH_TITLE3() As String
            Get
                Return ResourceManager.GetString("ID_GRAPH_TITLE3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRAPH_TITLE4() As String
            Get
                Return ResourceManager.GetString("ID_GRAPH_TITLE4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRAPH_YCONSUME() As String
            Get
                Return ResourceManager.GetString("ID_GRAPH_YCONSUME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRAPH_YEAR() As String
            Get
                Return ResourceManager.GetString("ID_GRAPH_YEAR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_GRAPH_YGENERATE() As String
            Get
                Return ResourceManager.GetString("ID_GRAPH_YGENERATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INIFILE_KEY_BAUDRATE() As String
            Get
                Return ResourceManager.GetString("ID_INIFILE_KEY_BAUDRATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INIFILE_KEY_BLOCKSIZE() As String
            Get
                Return ResourceManager.GetString("ID_INIFILE_KEY_BLOCKSIZE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INIFILE_KEY_DAY() As String
            Get
                Return ResourceManager.GetString("ID_INIFILE_KEY_DAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INIFILE_KEY_FILENAME() As String
            Get
                Return ResourceManager.GetString("ID_INIFILE_KEY_FILENAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INIFILE_KEY_MONTH() As String
            Get
                Return ResourceManager.GetString("ID_INIFILE_KEY_MONTH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INIFILE_KEY_TRANCERATE() As String
            Get
                Return ResourceManager.GetString("ID_INIFILE_KEY_TRANCERATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INIFILE_KEY_YEAR() As String
            Get
                Return ResourceManager.GetString("ID_INIFILE_KEY_YEAR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INIFILE_PATH() As String
            Get
                Return ResourceManager.GetString("ID_INIFILE_PATH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INIFILE_SECTION_DATAFILE() As String
            Get
                Return ResourceManager.GetString("ID_INIFILE_SECTION_DATAFILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INIFILE_SECTION_DOWNLOAD() As String
            Get
                Return ResourceManager.GetString("ID_INIFILE_SECTION_DOWNLOAD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_INIFILE_SECTION_GRAPH() As String
            Get
                Return ResourceManager.GetString("ID_INIFILE_SECTION_GRAPH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_LABEL_GRAPH1() As String
            Get
                Return ResourceManager.GetString("ID_LABEL_GRAPH1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_LABEL_GRAPH2() As String
            Get
                Return ResourceManager.GetString("ID_LABEL_GRAPH2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_LABEL_GRAPH3() As String
            Get
                Return ResourceManager.GetString("ID_LABEL_GRAPH3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_LABEL_GRAPHDISP() As String
            Get
                Return ResourceManager.GetString("ID_LABEL_GRAPHDISP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_LABEL_MESSAGE1() As String
            Get
                Return ResourceManager.GetString("ID_LABEL_MESSAGE1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_LABEL_PORT() As String
            Get
                Return ResourceManager.GetString("ID_LABEL_PORT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_LABEL_SIGNAL() As String
            Get
                Return ResourceManager.GetString("ID_LABEL_SIGNAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_MENU_VERSION_ELECTRIC() As String
            Get
                Return ResourceManager.GetString("ID_MENU_VERSION_ELECTRIC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_MENU_VERSION_MAINTENANCE() As String
            Get
                Return ResourceManager.GetString("ID_MENU_VERSION_MAINTENANCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_MSG_DATA_CNV() As String
            Get
                Return ResourceManager.GetString("ID_MSG_DATA_CNV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_MSG_DATA_CNV_SEND() As String
            Get
                Return ResourceManager.GetString("ID_MSG_DATA_CNV_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_MSG_OLD_DATA_READ1() As String
            Get
                Return ResourceManager.GetString("ID_MSG_OLD_DATA_READ1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_MSG_OLD_DATA_READ2() As String
            Get
                Return ResourceManager.GetString("ID_MSG_OLD_DATA_READ2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_MSG_READ_STANDBY() As String
            Get
                Return ResourceManager.GetString("ID_MSG_READ_STANDBY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_MSG_TITLE_CONVERT() As String
            Get
                Return ResourceManager.GetString("ID_MSG_TITLE_CONVERT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_MSG_TITLE_TRANCE_END() As String
            Get
                Return ResourceManager.GetString("ID_MSG_TITLE_TRANCE_END", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_MSG_TRANCE_END() As String
            Get
                Return ResourceManager.GetString("ID_MSG_TRANCE_END", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_OPT_DISPLAY() As String
            Get
                Return ResourceManager.GetString("ID_OPT_DISPLAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_OPT_TRANCEMIT() As String
            Get
                Return ResourceManager.GetString("ID_OPT_TRANCEMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_PICTURE_FILE_TYPE() As String
            Get
                Return ResourceManager.GetString("ID_PICTURE_FILE_TYPE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_SAVEFILE_DEFAULT_NAME() As String
            Get
                Return ResourceManager.GetString("ID_SAVEFILE_DEFAULT_NAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_SAVEFILE_EXTENSION() As String
            Get
                Return ResourceManager.GetString("ID_SAVEFILE_EXTENSION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_TAB_DATA_READ() As String
            Get
                Return ResourceManager.GetString("ID_TAB_DATA_READ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_TAB_DATA_WRITE() As String
            Get
                Return ResourceManager.GetString("ID_TAB_DATA_WRITE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_TAB_ELECTRIC_COMPARE() As String
            Get
                Return ResourceManager.GetString("ID_TAB_ELECTRIC_COMPARE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_TAB_SOFT_WRITE() As String
            Get
                Return ResourceManager.GetString("ID_TAB_SOFT_WRITE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_TITLE() As String
            Get
                Return ResourceManager.GetString("ID_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_TUBBUTTON_DEFAULT_MARGIN() As String
            Get
                Return ResourceManager.GetString("ID_TUBBUTTON_DEFAULT_MARGIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_APPLICATION() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_APPLICATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_DATAWRITE_ECO() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_DATAWRITE_ECO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_DATAWRITE_MAIN() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_DATAWRITE_MAIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_DAY() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_DAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_DOWNLOAD_FIRST() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_DOWNLOAD_FIRST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_DOWNLOAD_LAST() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_DOWNLOAD_LAST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_DOWNLOAD_MIDDLE() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_DOWNLOAD_MIDDLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_GRAPH_FIRST() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_GRAPH_FIRST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_GRAPH_LAST() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_GRAPH_LAST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_HARDWARE_NOT_SUPPORTED() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_HARDWARE_NOT_SUPPORTED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_MONTH() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_MONTH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_PORT_NOCONNECT() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_PORT_NOCONNECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_RYOKIN_KANZAN_1() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_RYOKIN_KANZAN_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_RYOKIN_KANZAN_2() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_RYOKIN_KANZAN_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_RYOKIN_KANZAN_3() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_RYOKIN_KANZAN_3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_RYOKIN_KANZAN_4() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_RYOKIN_KANZAN_4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_TITLE() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_TRANCE() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_TRANCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_TRANCE_END() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_TRANCE_END", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_TRANCE_ERROR() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_TRANCE_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_TRANCE_SUCCESS() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_TRANCE_SUCCESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_TRANCEUSB() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_TRANCEUSB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_USB_CONNECT() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_USB_CONNECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ID_WARNING_MSG_YEAR() As String
            Get
                Return ResourceManager.GetString("ID_WARNING_MSG_YEAR", resourceCulture)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_BG_MAIN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_BG_MAIN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_BTN_CTR_ELECTRIC() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_BTN_CTR_ELECTRIC", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_BTN_CTR_PICTURE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_BTN_CTR_PICTURE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_BTN_MAIN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_BTN_MAIN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_BTN_SETTEI_PINK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_BTN_SETTEI_PINK", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_BTN_SETTEI_YELLOW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_BTN_SETTEI_YELLOW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_FRM_ACHIEVED() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_FRM_ACHIEVED", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_FRM_NOT_ACHIEVED() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_FRM_NOT_ACHIEVED", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_GRAPH_ACHIEVED() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_GRAPH_ACHIEVED", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_MAIN_DEKAMOJI() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_MAIN_DEKAMOJI", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_MAIN_DENRYOKU() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_MAIN_DENRYOKU", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_MAIN_SHIKUMI() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_MAIN_SHIKUMI", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '<summary>
        '  Looks up a localized resource of type System.Drawing.Bitmap.
        '</summary>
        Friend ReadOnly Property IMG_USB_CONNECT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_USB_CONNECT", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
