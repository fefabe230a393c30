Partial Public NotInheritable Class calritraDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public NotInheritable Class LogbookExportDataTable
        Inherits Global.System.Data.TypedTableBase(Of LogbookExportRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub BindColumns()
            Me._column01 = MyBase.Columns("ID")
            Me._column02 = MyBase.Columns("ADDRESS")
            Me._column03 = MyBase.Columns("ADIF_VER")
            Me._column04 = MyBase.Columns("AGE")
            Me._column05 = MyBase.Columns("A_INDEX")
            Me._column06 = MyBase.Columns("ANT_AZ")
            Me._column07 = MyBase.Columns("ANT_EL")
            Me._column08 = MyBase.Columns("ANT_PATH")
            Me._column09 = MyBase.Columns("ARRL_SECT")
            Me._column10 = MyBase.Columns("BAND")
            Me._column11 = MyBase.Columns("BAND_RX")
            Me._column12 = MyBase.Columns("CALL")
            Me._column13 = MyBase.Columns("CHECK")
            Me._column14 = MyBase.Columns("CLASS")
            Me._column15 = MyBase.Columns("CNTY")
            Me._column16 = MyBase.Columns("COMMENT")
            Me._column17 = MyBase.Columns("CONT")
            Me._column18 = MyBase.Columns("CONTACTED_OP")
            Me._column19 = MyBase.Columns("CONTEST_ID")
            Me._column20 = MyBase.Columns("COUNTRY")
            Me._column21 = MyBase.Columns("CQZ")
            Me._column22 = MyBase.Columns("DISTANCE")
            Me._column23 = MyBase.Columns("DXCC")
            Me._column24 = MyBase.Columns("EMAIL")
            Me._column25 = MyBase.Columns("EQ_CALL")
            Me._column26 = MyBase.Columns("FORCE_INIT")
            Me._column27 = MyBase.Columns("FREQ")
            Me._column28 = MyBase.Columns("FREQ_RX")
            Me._column29 = MyBase.Columns("GRIDSQUARE")
            Me._column30 = MyBase.Columns("GUEST_OP")
            Me._column31 = MyBase.Columns("IOTA")
            Me._column32 = MyBase.Columns("ITUZ")
            Me._column33 = MyBase.Columns("K_INDEX")
            Me._column34 = MyBase.Columns("LAT")
            Me._column35 = MyBase.Columns("LON")
            Me._column36 = MyBase.Columns("MAX_BURSTS")
            Me._column37 = MyBase.Columns("MODE")
            Me._column38 = MyBase.Columns("MS_SHOWER")
            Me._column39 = MyBase.Columns("MY_CITY")
            Me._column40 = MyBase.Columns("MY_CNTY")
            Me._column41 = MyBase.Columns("MY_COUNTRY")
            Me._column42 = MyBase.Columns("MY_CQ_ZONE")
            Me._column43 = MyBase.Columns("MY_GRIDSQUARE")
            Me._column44 = MyBase.Columns("MY_IOTA")
            Me._column45 = MyBase.Columns("MY_ITU_ZONE")
            Me._column46 = MyBase.Columns("MY_LAT")
            Me._column47 = MyBase.Columns("MY_LON")
            Me._column48 = MyBase.Columns("MY_NAME")
            Me._column49 = MyBase.Columns("MY_POSTAL_CODE")
            Me._column50 = MyBase.Columns("MY_RIG")
            Me._column51 = MyBase.Columns("MY_SIG")
            Me._column52 = MyBase.Columns("MY_SIG_INFO")
            Me._column53 = MyBase.Columns("MY_STATE")
            Me._column54 = MyBase.Columns("MY_STREET")
            Me._column55 = MyBase.Columns("NAME")
            Me._column56 = MyBase.Columns("NOTES")
            Me._column57 = MyBase.Columns("NR_BURSTS")
            Me._column58 = MyBase.Columns("NR_PINGS")
            Me._column59 = MyBase.Columns("OPERATOR")
            Me._column60 = MyBase.Columns("OWNER_CALLSIGN")
            Me._column61 = MyBase.Columns("PFX")
            Me._column62 = MyBase.Columns("PRECEDENCE")
            Me._column63 = MyBase.Columns("PROGRAMID")
            Me._column64 = MyBase.Columns("PROGRAMVERSION")
            Me._column65 = MyBase.Columns("PROP_MODE")
            Me._column66 = MyBase.Columns("PUBLIC_KEY")
            Me._column67 = MyBase.Columns("QSLMSG")
            Me._column68 = MyBase.Columns("QSLRDATE")
            Me._column69 = MyBase.Columns("QSLSDATE")
            Me._column70 = MyBase.Columns("QSL_RCVD")
            Me._column71 = MyBase.Columns("QSL_RCVD_VIA")
            Me._column72 = MyBase.Columns("QSL_SENT")
            Me._column73 = MyBase.Columns("QSL_SENT_VIA")
            Me._column74 = MyBase.Columns("QSL_VIA")
            Me._column75 = MyBase.Columns("QSO_COMPLETE")
            Me._column76 = MyBase.Columns("QSO_DATE")
            Me._column77 = MyBase.Columns("QSO_RANDOM")
            Me._column78 = MyBase.Columns("QTH")
            Me._column79 = MyBase.Columns("RIG")
            Me._column80 = MyBase.Columns("RST_RCVD")
            Me._column81 = MyBase.Columns("RST_SENT")
            Me._column82 = MyBase.Columns("RX_PWR")
            Me._column83 = MyBase.Columns("SAT_MODE")
            Me._column84 = MyBase.Columns("SAT_NAME")
            Me._column85 = MyBase.Columns("SFI")
            Me._column86 = MyBase.Columns("SIG")
            Me._column87 = MyBase.Columns("SIG_INFO")
            Me._column88 = MyBase.Columns("SRX")
            Me._column89 = MyBase.Columns("SRX_STRING")
            Me._column90 = MyBase.Columns("STATE")
            Me._column91 = MyBase.Columns("STATION_CALLSIGN")
            Me._column92 = MyBase.Columns("STX")
            Me._column93 = MyBase.Columns("STX_STRING")
            Me._column94 = MyBase.Columns("SWL")
            Me._column95 = MyBase.Columns("TEN_TEN")
            Me._column96 = MyBase.Columns("TIME_OFF")
            Me._column97 = MyBase.Columns("TIME_ON")
            Me._column98 = MyBase.Columns("TX_PWR")
            Me._column99 = MyBase.Columns("VE_PROV")
            Me._column100 = MyBase.Columns("WEB")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub CreateColumns()
            Me._column01 = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column01)
            Me._column02 = New Global.System.Data.DataColumn("ADDRESS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column02)
            Me._column03 = New Global.System.Data.DataColumn("ADIF_VER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column03)
            Me._column04 = New Global.System.Data.DataColumn("AGE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column04)
            Me._column05 = New Global.System.Data.DataColumn("A_INDEX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column05)
            Me._column06 = New Global.System.Data.DataColumn("ANT_AZ", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column06)
            Me._column07 = New Global.System.Data.DataColumn("ANT_EL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column07)
            Me._column08 = New Global.System.Data.DataColumn("ANT_PATH", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column08)
            Me._column09 = New Global.System.Data.DataColumn("ARRL_SECT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column09)
            Me._column10 = New Global.System.Data.DataColumn("BAND", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column10)
            Me._column11 = New Global.System.Data.DataColumn("BAND_RX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column11)
            Me._column12 = New Global.System.Data.DataColumn("CALL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column12)
            Me._column13 = New Global.System.Data.DataColumn("CHECK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column13)
            Me._column14 = New Global.System.Data.DataColumn("CLASS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column14)
            Me._column15 = New Global.System.Data.DataColumn("CNTY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column15)
            Me._column16 = New Global.System.Data.DataColumn("COMMENT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column16)
            Me._column17 = New Global.System.Data.DataColumn("CONT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column17)
            Me._column18 = New Global.System.Data.DataColumn("CONTACTED_OP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column18)
            Me._column19 = New Global.System.Data.DataColumn("CONTEST_ID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column19)
            Me._column20 = New Global.System.Data.DataColumn("COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column20)
            Me._column21 = New Global.System.Data.DataColumn("CQZ", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column21)
            Me._column22 = New Global.System.Data.DataColumn("DISTANCE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column22)
            Me._column23 = New Global.System.Data.DataColumn("DXCC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column23)
            Me._column24 = New Global.System.Data.DataColumn("EMAIL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column24)
            Me._column25 = New Global.System.Data.DataColumn("EQ_CALL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column25)
            Me._column26 = New Global.System.Data.DataColumn("FORCE_INIT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column26)
            Me._column27 = New Global.System.Data.DataColumn("FREQ", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column27)
            Me._column28 = New Global.System.Data.DataColumn("FREQ_RX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column28)
            Me._column29 = New Global.System.Data.DataColumn("GRIDSQUARE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column29)
            Me._column30 = New Global.System.Data.DataColumn("GUEST_OP", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column30)
            Me._column31 = New Global.System.Data.DataColumn("IOTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column31)
            Me._column32 = New Global.System.Data.DataColumn("ITUZ", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column32)
            Me._column33 = New Global.System.Data.DataColumn("K_INDEX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column33)
            Me._column34 = New Global.System.Data.DataColumn("LAT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column34)
            Me._column35 = New Global.System.Data.DataColumn("LON", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column35)
            Me._column36 = New Global.System.Data.DataColumn("MAX_BURSTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column36)
            Me._column37 = New Global.System.Data.DataColumn("MODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column37)
            Me._column38 = New Global.System.Data.DataColumn("MS_SHOWER", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column38)
            Me._column39 = New Global.System.Data.DataColumn("MY_CITY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column39)
            Me._column40 = New Global.System.Data.DataColumn("MY_CNTY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column40)
            Me._column41 = New Global.System.Data.DataColumn("MY_COUNTRY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column41)
            Me._column42 = New Global.System.Data.DataColumn("MY_CQ_ZONE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column42)
            Me._column43 = New Global.System.Data.DataColumn("MY_GRIDSQUARE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column43)
            Me._column44 = New Global.System.Data.DataColumn("MY_IOTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column44)
            Me._column45 = New Global.System.Data.DataColumn("MY_ITU_ZONE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column45)
            Me._column46 = New Global.System.Data.DataColumn("MY_LAT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column46)
            Me._column47 = New Global.System.Data.DataColumn("MY_LON", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column47)
            Me._column48 = New Global.System.Data.DataColumn("MY_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column48)
            Me._column49 = New Global.System.Data.DataColumn("MY_POSTAL_CODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column49)
            Me._column50 = New Global.System.Data.DataColumn("MY_RIG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column50)
            Me._column51 = New Global.System.Data.DataColumn("MY_SIG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column51)
            Me._column52 = New Global.System.Data.DataColumn("MY_SIG_INFO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column52)
            Me._column53 = New Global.System.Data.DataColumn("MY_STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column53)
            Me._column54 = New Global.System.Data.DataColumn("MY_STREET", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column54)
            Me._column55 = New Global.System.Data.DataColumn("NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column55)
            Me._column56 = New Global.System.Data.DataColumn("NOTES", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column56)
            Me._column57 = New Global.System.Data.DataColumn("NR_BURSTS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column57)
            Me._column58 = New Global.System.Data.DataColumn("NR_PINGS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column58)
            Me._column59 = New Global.System.Data.DataColumn("OPERATOR", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column59)
            Me._column60 = New Global.System.Data.DataColumn("OWNER_CALLSIGN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column60)
            Me._column61 = New Global.System.Data.DataColumn("PFX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column61)
            Me._column62 = New Global.System.Data.DataColumn("PRECEDENCE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column62)
            Me._column63 = New Global.System.Data.DataColumn("PROGRAMID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column63)
            Me._column64 = New Global.System.Data.DataColumn("PROGRAMVERSION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column64)
            Me._column65 = New Global.System.Data.DataColumn("PROP_MODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column65)
            Me._column66 = New Global.System.Data.DataColumn("PUBLIC_KEY", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column66)
            Me._column67 = New Global.System.Data.DataColumn("QSLMSG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column67)
            Me._column68 = New Global.System.Data.DataColumn("QSLRDATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column68)
            Me._column69 = New Global.System.Data.DataColumn("QSLSDATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column69)
            Me._column70 = New Global.System.Data.DataColumn("QSL_RCVD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column70)
            Me._column71 = New Global.System.Data.DataColumn("QSL_RCVD_VIA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column71)
            Me._column72 = New Global.System.Data.DataColumn("QSL_SENT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column72)
            Me._column73 = New Global.System.Data.DataColumn("QSL_SENT_VIA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column73)
            Me._column74 = New Global.System.Data.DataColumn("QSL_VIA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column74)
            Me._column75 = New Global.System.Data.DataColumn("QSO_COMPLETE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column75)
            Me._column76 = New Global.System.Data.DataColumn("QSO_DATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column76)
            Me._column77 = New Global.System.Data.DataColumn("QSO_RANDOM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column77)
            Me._column78 = New Global.System.Data.DataColumn("QTH", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column78)
            Me._column79 = New Global.System.Data.DataColumn("RIG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column79)
            Me._column80 = New Global.System.Data.DataColumn("RST_RCVD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column80)
            Me._column81 = New Global.System.Data.DataColumn("RST_SENT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column81)
            Me._column82 = New Global.System.Data.DataColumn("RX_PWR", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column82)
            Me._column83 = New Global.System.Data.DataColumn("SAT_MODE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column83)
            Me._column84 = New Global.System.Data.DataColumn("SAT_NAME", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column84)
            Me._column85 = New Global.System.Data.DataColumn("SFI", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column85)
            Me._column86 = New Global.System.Data.DataColumn("SIG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column86)
            Me._column87 = New Global.System.Data.DataColumn("SIG_INFO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column87)
            Me._column88 = New Global.System.Data.DataColumn("SRX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column88)
            Me._column89 = New Global.System.Data.DataColumn("SRX_STRING", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column89)
            Me._column90 = New Global.System.Data.DataColumn("STATE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column90)
            Me._column91 = New Global.System.Data.DataColumn("STATION_CALLSIGN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column91)
            Me._column92 = New Global.System.Data.DataColumn("STX", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column92)
            Me._column93 = New Global.System.Data.DataColumn("STX_STRING", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column93)
            Me._column94 = New Global.System.Data.DataColumn("SWL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column94)
            Me._column95 = New Global.System.Data.DataColumn("TEN_TEN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column95)
            Me._column96 = New Global.System.Data.DataColumn("TIME_OFF", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column96)
            Me._column97 = New Global.System.Data.DataColumn("TIME_ON", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column97)
            Me._column98 = New Global.System.Data.DataColumn("TX_PWR", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column98)
            Me._column99 = New Global.System.Data.DataColumn("VE_PROV", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column99)
            Me._column100 = New Global.System.Data.DataColumn("WEB", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me._column100)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me._column10, Me._column12, Me._column37, Me._column76, Me._column97}, true))
            Me._column01.AutoIncrement = true
            Me._column01.AutoIncrementSeed = -1
            Me._column01.AutoIncrementStep = -1
            Me._column02.MaxLength = 536870910
            Me._column03.MaxLength = 50
            Me._column04.MaxLength = 50
            Me._column05.MaxLength = 50
            Me._column06.MaxLength = 50
            Me._column07.MaxLength = 50
            Me._column08.MaxLength = 50
            Me._column09.MaxLength = 50
            Me._column10.AllowDBNull = false
            Me._column10.MaxLength = 50
            Me._column11.MaxLength = 50
            Me._column12.AllowDBNull = false
            Me._column12.MaxLength = 50
            Me._column13.MaxLength = 50
            Me._column14.MaxLength = 50
            Me._column15.MaxLength = 50
            Me._column16.MaxLength = 536870910
            Me._column17.MaxLength = 50
            Me._column18.MaxLength = 50
            Me._column19.MaxLength = 50
            Me._column20.MaxLength = 50
            Me._column21.MaxLength = 50
            Me._column22.MaxLength = 50
            Me._column23.MaxLength = 50
            Me._column24.MaxLength = 50
            Me._column25.MaxLength = 50
            Me._column26.MaxLength = 50
            Me._column27.MaxLength = 50
            Me._column28.MaxLength = 50
            Me._column29.MaxLength = 50
            Me._column30.MaxLength = 50
            Me._column31.MaxLength = 50
            Me._column32.MaxLength = 50
            Me._column33.MaxLength = 50
            Me._column34.MaxLength = 50
            Me._column35.MaxLength = 50
            Me._column36.MaxLength = 50
            Me._column37.AllowDBNull = false
            Me._column37.MaxLength = 50
            Me._column38.MaxLength = 50
            Me._column39.MaxLength = 50
            Me._column40.MaxLength = 50
            Me._column41.MaxLength = 50
            Me._column42.MaxLength = 50
            Me._column43.MaxLength = 50
            Me._column44.MaxLength = 50
            Me._column45.MaxLength = 50
            Me._column46.MaxLength = 50
            Me._column47.MaxLength = 50
            Me._column48.MaxLength = 50
            Me._column49.MaxLength = 50
            Me._column50.MaxLength = 50
            Me._column51.MaxLength = 50
            Me._column52.MaxLength = 50
            Me._column53.MaxLength = 50
            Me._column54.MaxLength = 50
            Me._column55.MaxLength = 50
            Me._column56.MaxLength = 536870910
            Me._column57.MaxLength = 50
            Me._column58.MaxLength = 50
            Me._column59.MaxLength = 50
            Me._column60.MaxLength = 50
            Me._column61.MaxLength = 50
            Me._column62.MaxLength = 50
            Me._column63.MaxLength = 50
            Me._column64.MaxLength = 50
            Me._column65.MaxLength = 50
            Me._column66.MaxLength = 50
            Me._column67.MaxLength = 50
            Me._column68.MaxLength = 50
            Me._column69.MaxLength = 50
            Me._column70.MaxLength = 50
            Me._column71.MaxLength = 50
            Me._column72.MaxLength = 50
            Me._column73.MaxLength = 50
            Me._column74.MaxLength = 50
            Me._column75.MaxLength = 50
            Me._column76.AllowDBNull = false
            Me._column76.MaxLength = 50
            Me._column77.MaxLength = 50
            Me._column78.MaxLength = 50
            Me._column79.MaxLength = 536870910
            Me._column80.MaxLength = 50
            Me._column81.MaxLength = 50
            Me._column82.MaxLength = 50
            Me._column83.MaxLength = 50
            Me._column84.MaxLength = 50
            Me._column85.MaxLength = 50
            Me._column86.MaxLength = 50
            Me._column87.MaxLength = 50
            Me._column88.MaxLength = 50
            Me._column89.MaxLength = 50
            Me._column90.MaxLength = 50
            Me._column91.MaxLength = 50
            Me._column92.MaxLength = 50
            Me._column93.MaxLength = 50
            Me._column94.MaxLength = 50
            Me._column95.MaxLength = 50
            Me._column96.MaxLength = 50
            Me._column97.AllowDBNull = false
            Me._column97.MaxLength = 50
            Me._column98.MaxLength = 50
            Me._column99.MaxLength = 50
            Me._column100.MaxLength = 50
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewLogbookExportRow() As LogbookExportRow
            Return CType(Me.NewRow,LogbookExportRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New LogbookExportRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(LogbookExportRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me._rowChangedHandlers) Is Nothing) Then
                Me._rowChangedHandlers.Invoke(Me, New LogbookExportRowChangeEvent(CType(e.Row,LogbookExportRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me._rowChangingHandlers) Is Nothing) Then
                Me._rowChangingHandlers.Invoke(Me, New LogbookExportRowChangeEvent(CType(e.Row,LogbookExportRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me._rowDeletedHandlers) Is Nothing) Then
                Me._rowDeletedHandlers.Invoke(Me, New LogbookExportRowChangeEvent(CType(e.Row,LogbookExportRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me._rowDeletingHandlers) Is Nothing) Then
                Me._rowDeletingHandlers.Invoke(Me, New LogbookExportRowChangeEvent(CType(e.Row,LogbookExportRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveRow(ByVal row As LogbookExportRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As calritraDataSet = New calritraDataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "LogbookExportDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class LogbookExportRow
        Inherits Global.System.Data.DataRow
        
        Private _columns As LogbookExportDataTable
        
    End Class
    
End Class
