Option Strict Off
Option Explicit On

Partial Public NotInheritable Class DataTableAdapter
    Inherits Global.System.ComponentModel.Component
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, true),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Public Function InsertRow( _
                ByVal column0 As String,  _
                ByVal column1 As String,  _
                ByVal column2 As String,  _
                ByVal column3 As String,  _
                ByVal column4 As String,  _
                ByVal column5 As String,  _
                ByVal column6 As String,  _
                ByVal column7 As String,  _
                ByVal column8 As String,  _
                ByVal column9 As String,  _
                ByVal column10 As String,  _
                ByVal column11 As String,  _
                ByVal column12 As String,  _
                ByVal column13 As String,  _
                ByVal column14 As String,  _
                ByVal column15 As String,  _
                ByVal column16 As String,  _
                ByVal column17 As String,  _
                ByVal column18 As String,  _
                ByVal column19 As String,  _
                ByVal column20 As String,  _
                ByVal column21 As String,  _
                ByVal column22 As String,  _
                ByVal column23 As String,  _
                ByVal column24 As String,  _
                ByVal column25 As String,  _
                ByVal column26 As String,  _
                ByVal column27 As String,  _
                ByVal column28 As String,  _
                ByVal column29 As String,  _
                ByVal column30 As String,  _
                ByVal column31 As String,  _
                ByVal column32 As String,  _
                ByVal column33 As String,  _
                ByVal column34 As String,  _
                ByVal column35 As String,  _
                ByVal column36 As String,  _
                ByVal column37 As String,  _
                ByVal column38 As String,  _
                ByVal column39 As String,  _
                ByVal column40 As String,  _
                ByVal column41 As String,  _
                ByVal column42 As String,  _
                ByVal column43 As String,  _
                ByVal column44 As String,  _
                ByVal column45 As String,  _
                ByVal column46 As String,  _
                ByVal column47 As String,  _
                ByVal column48 As String,  _
                ByVal column49 As String,  _
                ByVal column50 As String,  _
                ByVal column51 As String,  _
                ByVal column52 As String,  _
                ByVal column53 As String,  _
                ByVal column54 As String,  _
                ByVal column55 As String,  _
                ByVal column56 As String,  _
                ByVal column57 As String,  _
                ByVal column58 As String,  _
                ByVal column59 As String,  _
                ByVal column60 As String,  _
                ByVal column61 As String,  _
                ByVal column62 As String,  _
                ByVal column63 As String,  _
                ByVal column64 As String,  _
                ByVal column65 As String,  _
                ByVal column66 As String,  _
                ByVal column67 As String,  _
                ByVal column68 As String,  _
                ByVal column69 As String,  _
                ByVal column70 As String,  _
                ByVal column71 As String,  _
                ByVal column72 As String,  _
                ByVal column73 As String,  _
                ByVal column74 As String,  _
                ByVal column75 As String,  _
                ByVal column76 As String,  _
                ByVal column77 As String,  _
                ByVal column78 As String,  _
                ByVal column79 As String,  _
                ByVal column80 As String,  _
                ByVal column81 As String,  _
                ByVal column82 As String,  _
                ByVal column83 As String,  _
                ByVal column84 As String,  _
                ByVal column85 As String,  _
                ByVal column86 As String,  _
                ByVal column87 As String,  _
                ByVal column88 As String,  _
                ByVal column89 As String,  _
                ByVal column90 As String,  _
                ByVal column91 As String,  _
                ByVal column92 As String,  _
                ByVal column93 As String,  _
                ByVal column94 As String,  _
                ByVal column95 As String,  _
                ByVal column96 As String,  _
                ByVal column97 As String,  _
                ByVal column98 As String) As Integer
        If (column0 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(0).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(0).Value = CType(column0,String)
        End If
        If (column1 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(1).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(1).Value = CType(column1,String)
        End If
        If (column2 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(2).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(2).Value = CType(column2,String)
        End If
        If (column3 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(3).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(3).Value = CType(column3,String)
        End If
        If (column4 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(4).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(4).Value = CType(column4,String)
        End If
        If (column5 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(5).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(5).Value = CType(column5,String)
        End If
        If (column6 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(6).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(6).Value = CType(column6,String)
        End If
        If (column7 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(7).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(7).Value = CType(column7,String)
        End If
        If (column8 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(8).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(8).Value = CType(column8,String)
        End If
        If (column9 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(9).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(9).Value = CType(column9,String)
        End If
        If (column10 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(10).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(10).Value = CType(column10,String)
        End If
        If (column11 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(11).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(11).Value = CType(column11,String)
        End If
        If (column12 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(12).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(12).Value = CType(column12,String)
        End If
        If (column13 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(13).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(13).Value = CType(column13,String)
        End If
        If (column14 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(14).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(14).Value = CType(column14,String)
        End If
        If (column15 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(15).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(15).Value = CType(column15,String)
        End If
        If (column16 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(16).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(16).Value = CType(column16,String)
        End If
        If (column17 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(17).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(17).Value = CType(column17,String)
        End If
        If (column18 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(18).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(18).Value = CType(column18,String)
        End If
        If (column19 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(19).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(19).Value = CType(column19,String)
        End If
        If (column20 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(20).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(20).Value = CType(column20,String)
        End If
        If (column21 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(21).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(21).Value = CType(column21,String)
        End If
        If (column22 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(22).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(22).Value = CType(column22,String)
        End If
        If (column23 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(23).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(23).Value = CType(column23,String)
        End If
        If (column24 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(24).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(24).Value = CType(column24,String)
        End If
        If (column25 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(25).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(25).Value = CType(column25,String)
        End If
        If (column26 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(26).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(26).Value = CType(column26,String)
        End If
        If (column27 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(27).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(27).Value = CType(column27,String)
        End If
        If (column28 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(28).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(28).Value = CType(column28,String)
        End If
        If (column29 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(29).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(29).Value = CType(column29,String)
        End If
        If (column30 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(30).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(30).Value = CType(column30,String)
        End If
        If (column31 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(31).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(31).Value = CType(column31,String)
        End If
        If (column32 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(32).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(32).Value = CType(column32,String)
        End If
        If (column33 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(33).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(33).Value = CType(column33,String)
        End If
        If (column34 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(34).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(34).Value = CType(column34,String)
        End If
        If (column35 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(35).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(35).Value = CType(column35,String)
        End If
        If (column36 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(36).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(36).Value = CType(column36,String)
        End If
        If (column37 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(37).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(37).Value = CType(column37,String)
        End If
        If (column38 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(38).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(38).Value = CType(column38,String)
        End If
        If (column39 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(39).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(39).Value = CType(column39,String)
        End If
        If (column40 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(40).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(40).Value = CType(column40,String)
        End If
        If (column41 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(41).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(41).Value = CType(column41,String)
        End If
        If (column42 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(42).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(42).Value = CType(column42,String)
        End If
        If (column43 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(43).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(43).Value = CType(column43,String)
        End If
        If (column44 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(44).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(44).Value = CType(column44,String)
        End If
        If (column45 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(45).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(45).Value = CType(column45,String)
        End If
        If (column46 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(46).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(46).Value = CType(column46,String)
        End If
        If (column47 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(47).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(47).Value = CType(column47,String)
        End If
        If (column48 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(48).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(48).Value = CType(column48,String)
        End If
        If (column49 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(49).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(49).Value = CType(column49,String)
        End If
        If (column50 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(50).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(50).Value = CType(column50,String)
        End If
        If (column51 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(51).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(51).Value = CType(column51,String)
        End If
        If (column52 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(52).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(52).Value = CType(column52,String)
        End If
        If (column53 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(53).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(53).Value = CType(column53,String)
        End If
        If (column54 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(54).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(54).Value = CType(column54,String)
        End If
        If (column55 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(55).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(55).Value = CType(column55,String)
        End If
        If (column56 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(56).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(56).Value = CType(column56,String)
        End If
        If (column57 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(57).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(57).Value = CType(column57,String)
        End If
        If (column58 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(58).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(58).Value = CType(column58,String)
        End If
        If (column59 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(59).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(59).Value = CType(column59,String)
        End If
        If (column60 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(60).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(60).Value = CType(column60,String)
        End If
        If (column61 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(61).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(61).Value = CType(column61,String)
        End If
        If (column62 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(62).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(62).Value = CType(column62,String)
        End If
        If (column63 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(63).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(63).Value = CType(column63,String)
        End If
        If (column64 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(64).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(64).Value = CType(column64,String)
        End If
        If (column65 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(65).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(65).Value = CType(column65,String)
        End If
        If (column66 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(66).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(66).Value = CType(column66,String)
        End If
        If (column67 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(67).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(67).Value = CType(column67,String)
        End If
        If (column68 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(68).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(68).Value = CType(column68,String)
        End If
        If (column69 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(69).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(69).Value = CType(column69,String)
        End If
        If (column70 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(70).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(70).Value = CType(column70,String)
        End If
        If (column71 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(71).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(71).Value = CType(column71,String)
        End If
        If (column72 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(72).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(72).Value = CType(column72,String)
        End If
        If (column73 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(73).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(73).Value = CType(column73,String)
        End If
        If (column74 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(74).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(74).Value = CType(column74,String)
        End If
        If (column75 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(75).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(75).Value = CType(column75,String)
        End If
        If (column76 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(76).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(76).Value = CType(column76,String)
        End If
        If (column77 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(77).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(77).Value = CType(column77,String)
        End If
        If (column78 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(78).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(78).Value = CType(column78,String)
        End If
        If (column79 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(79).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(79).Value = CType(column79,String)
        End If
        If (column80 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(80).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(80).Value = CType(column80,String)
        End If
        If (column81 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(81).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(81).Value = CType(column81,String)
        End If
        If (column82 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(82).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(82).Value = CType(column82,String)
        End If
        If (column83 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(83).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(83).Value = CType(column83,String)
        End If
        If (column84 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(84).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(84).Value = CType(column84,String)
        End If
        If (column85 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(85).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(85).Value = CType(column85,String)
        End If
        If (column86 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(86).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(86).Value = CType(column86,String)
        End If
        If (column87 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(87).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(87).Value = CType(column87,String)
        End If
        If (column88 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(88).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(88).Value = CType(column88,String)
        End If
        If (column89 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(89).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(89).Value = CType(column89,String)
        End If
        If (column90 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(90).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(90).Value = CType(column90,String)
        End If
        If (column91 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(91).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(91).Value = CType(column91,String)
        End If
        If (column92 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(92).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(92).Value = CType(column92,String)
        End If
        If (column93 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(93).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(93).Value = CType(column93,String)
        End If
        If (column94 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(94).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(94).Value = CType(column94,String)
        End If
        If (column95 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(95).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(95).Value = CType(column95,String)
        End If
        If (column96 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(96).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(96).Value = CType(column96,String)
        End If
        If (column97 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(97).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(97).Value = CType(column97,String)
        End If
        If (column98 Is Nothing) Then
            Me.GetDataAdapter.InsertCommand.Parameters(98).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter.InsertCommand.Parameters(98).Value = CType(column98,String)
        End If
        Dim previousConnectionState As Global.System.Data.ConnectionState = Me.GetDataAdapter.InsertCommand.Connection.State
        If ((Me.GetDataAdapter.InsertCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                    <> Global.System.Data.ConnectionState.Open) Then
            Me.GetDataAdapter.InsertCommand.Connection.Open
        End If
        Try 
            Dim returnValue As Integer = Me.GetDataAdapter.InsertCommand.ExecuteNonQuery
            Return returnValue
        Finally
            If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                Me.GetDataAdapter.InsertCommand.Connection.Close
            End If
        End Try
    End Function
    
End Class
