Option Explicit On
Option Strict On

Imports HAT660

''' <summary>
''' Fills the shared InitConfig array with a fixed table of integer defaults. IndataConfig_Init
''' creates a new 293-entry array and then calls IndataConfig_Init_600, which writes indexes 0 to
''' 287 in order and reads nothing. IndataConfig_Init_600 can also be called alone to reset the
''' written entries without resizing, but the array must then already exist with enough room.
''' GetPrintName has an empty body and does not touch the table.
''' </summary>
Module InitConfgValue
    ''' <summary>
    ''' Each call replaces the array object, so a reference taken to the old array before the call
    ''' keeps its old contents while InitConfig points at the new one.
    ''' </summary>
    Public Sub IndataConfig_Init()

        ' ReDim without Preserve throws away any earlier table, so it must run before the values
        ' are written. A bound of 292 gives 293 entries, indexes 0 to 292.
        ReDim InitConfig(292) 'SUMOF_INITCONFIG - 1)


        ' Only indexes 0 to 287 are written, so entries 288 to 292 keep the element type's default
        ' value from the ReDim.
        IndataConfig_Init_600()
    End Sub

    ''' <summary>
    ''' Writes one value per index and reads nothing, so calling it again resets every written
    ''' entry. InitConfig must hold at least 288 entries. A shorter array raises
    ''' IndexOutOfRangeException at the first index past its end, and the entries before that are
    ''' already overwritten.
    ''' </summary>
    Public Sub IndataConfig_Init_600()

        ' The table is positional. Each line sets the entry at its own index, so moving a value to
        ' another line without changing its index has no effect. A skipped index keeps its
        ' default, and a repeated index keeps the later value.
        InitConfig(0) = 10
        InitConfig(1) = 5
        ' Indexes 2 and 3 repeat the values of indexes 0 and 1, giving the pair 10, 5 twice;
        ' changing one pair leaves the other as it was.
        InitConfig(2) = 10
        InitConfig(3) = 5
        InitConfig(4) = 0
        InitConfig(5) = 0
        InitConfig(6) = 0
        InitConfig(7) = 0
        InitConfig(8) = 0
        InitConfig(9) = 0
        InitConfig(10) = 100
        InitConfig(11) = 100
        InitConfig(12) = 220
        ' Indexes 13, 17, 22 and 26 each hold 1 followed by two close values: 120 and 115, 80 and
        ' 85, 110 and 104, 90 and 96. The spacing between these runs is uneven, with 4 entries
        ' from 13 to 17, then 5, then 4.
        InitConfig(13) = 1
        InitConfig(14) = 120
        InitConfig(15) = 115
        InitConfig(16) = 0
        InitConfig(17) = 1
        InitConfig(18) = 80
        InitConfig(19) = 85
        InitConfig(20) = 0
        InitConfig(21) = 500
        InitConfig(22) = 1
        InitConfig(23) = 110
        InitConfig(24) = 104
        InitConfig(25) = 0
        InitConfig(26) = 1
        InitConfig(27) = 90
        InitConfig(28) = 96
        InitConfig(29) = 0
        InitConfig(30) = 0
        InitConfig(31) = 1
        InitConfig(32) = 0
        InitConfig(33) = 0
        InitConfig(34) = 0
        InitConfig(35) = 0
        InitConfig(36) = 50
        InitConfig(37) = 50
        InitConfig(38) = 1
        InitConfig(39) = 1
        InitConfig(40) = 10
        InitConfig(41) = 10
        InitConfig(42) = 0
        InitConfig(43) = 0
        InitConfig(44) = 0
        InitConfig(45) = 1
        InitConfig(46) = 0
        InitConfig(47) = 0
        InitConfig(48) = 5
        InitConfig(49) = 20
        InitConfig(50) = 5
        InitConfig(51) = 0
        InitConfig(52) = 0
        InitConfig(53) = 120
        InitConfig(54) = 6
        InitConfig(55) = 0
        InitConfig(56) = 0
        InitConfig(57) = 1
        InitConfig(58) = 50
        InitConfig(59) = 1
        InitConfig(60) = 70
        InitConfig(61) = 130
        InitConfig(62) = 0
        InitConfig(63) = 0
        InitConfig(64) = 0
        InitConfig(65) = 0
        InitConfig(66) = 0
        InitConfig(67) = 0
        InitConfig(68) = 0
        InitConfig(69) = 0
        InitConfig(70) = 0
        InitConfig(71) = 0
        InitConfig(72) = 1
        InitConfig(73) = 5
        InitConfig(74) = 0
        ' Indexes 75 and 76 hold the same value, 720.
        InitConfig(75) = 720
        InitConfig(76) = 720
        InitConfig(77) = 120
        InitConfig(78) = 0
        InitConfig(79) = 0
        InitConfig(80) = 0
        InitConfig(81) = 0
        InitConfig(82) = 100
        ' Indexes 82 to 84 and 86 to 88 share a shape: two close values and then 60. For example,
        ' 100, 105, 60 and 300, 295, 60, with a single zero at 85 between them.
        InitConfig(83) = 105
        InitConfig(84) = 60
        InitConfig(85) = 0

        InitConfig(86) = 300
        InitConfig(87) = 295
        InitConfig(88) = 60
        InitConfig(89) = 0
        InitConfig(90) = 0
        InitConfig(91) = 0
        InitConfig(92) = 0
        InitConfig(93) = 0
        InitConfig(94) = 0
        InitConfig(95) = 0
        InitConfig(96) = 1
        InitConfig(97) = 1
        InitConfig(98) = 0
        InitConfig(99) = 0
        InitConfig(100) = 30
        ' The same value, 4095, is written at index 101 and again at index 108, with zeros between
        ' them.
        InitConfig(101) = 4095
        InitConfig(102) = 0
        InitConfig(103) = 0
        InitConfig(104) = 0
        InitConfig(105) = 0
        InitConfig(106) = 0
        InitConfig(107) = 0
        InitConfig(108) = 4095
        InitConfig(109) = 0
        InitConfig(110) = 0
        InitConfig(111) = 1
        InitConfig(112) = 1
        InitConfig(113) = 0
        InitConfig(114) = 0
        InitConfig(115) = 30
        InitConfig(116) = 1
        ' Indexes 117 to 119 all get 500 and indexes 120 and 121 both get 200.
        InitConfig(117) = 500
        InitConfig(118) = 500
        InitConfig(119) = 500
        InitConfig(120) = 200
        InitConfig(121) = 200
        InitConfig(122) = 1
        InitConfig(123) = 120
        InitConfig(124) = 0
        InitConfig(125) = 0
        InitConfig(126) = 10
        InitConfig(127) = 36
        InitConfig(128) = 0
        InitConfig(129) = 300
        InitConfig(130) = 0
        InitConfig(131) = 0
        InitConfig(132) = 0
        InitConfig(133) = 0
        InitConfig(134) = 90
        InitConfig(135) = 5
        InitConfig(136) = 100
        InitConfig(137) = 1
        InitConfig(138) = 0
        InitConfig(139) = 50
        InitConfig(140) = 5
        InitConfig(141) = 3
        InitConfig(142) = 0
        InitConfig(143) = 0
        InitConfig(144) = 0
        InitConfig(145) = 0
        InitConfig(146) = 0
        ' From 147 up to 177 the nonzero values fall on odd indexes and every even index between
        ' them is zero. For example, 147 holds 36, 148 holds 0 and 149 holds 37.
        InitConfig(147) = 36
        InitConfig(148) = 0
        InitConfig(149) = 37
        InitConfig(150) = 0
        InitConfig(151) = 2
        InitConfig(152) = 0
        InitConfig(153) = 3
        InitConfig(154) = 0
        InitConfig(155) = 29
        InitConfig(156) = 0
        InitConfig(157) = 13
        InitConfig(158) = 0
        InitConfig(159) = 14
        InitConfig(160) = 0
        InitConfig(161) = 1
        InitConfig(162) = 0
        InitConfig(163) = 8
        InitConfig(164) = 0
        InitConfig(165) = 28
        InitConfig(166) = 0
        InitConfig(167) = 15
        InitConfig(168) = 0
        InitConfig(169) = 16
        InitConfig(170) = 0
        InitConfig(171) = 21
        InitConfig(172) = 0
        InitConfig(173) = 22
        InitConfig(174) = 0
        InitConfig(175) = 44
        InitConfig(176) = 0
        InitConfig(177) = 24
        InitConfig(178) = 0
        ' Index 179 adds a second zero in a row, so from 180 to 192 the nonzero values fall on
        ' even indexes instead of odd ones. An edit in this area has to keep that shift or the
        ' later values change places.
        InitConfig(179) = 0
        InitConfig(180) = 39
        InitConfig(181) = 0
        InitConfig(182) = 42
        InitConfig(183) = 0
        ' The value 24 occurs at both 177 and 184, and 22 occurs at both 173 and 192. Repeated
        ' values in this run are kept as separate entries.
        InitConfig(184) = 24
        InitConfig(185) = 0
        InitConfig(186) = 25
        InitConfig(187) = 0
        InitConfig(188) = 26
        InitConfig(189) = 0
        InitConfig(190) = 1
        InitConfig(191) = 0
        InitConfig(192) = 22
        InitConfig(193) = 0
        InitConfig(194) = 0
        InitConfig(195) = 0
        InitConfig(196) = 0
        InitConfig(197) = 0
        InitConfig(198) = 0
        InitConfig(199) = 0
        InitConfig(200) = 0
        InitConfig(201) = 0
        InitConfig(202) = 0
        InitConfig(203) = 0
        InitConfig(204) = 1
        InitConfig(205) = 0
        ' Indexes 229 to 258 all receive the same value, 30 entries in all.
        InitConfig(206) = 1234
        InitConfig(207) = 0
        ' Indexes 208, 209, 211 and 212 hold 2, with zeros at 210 and 213, so the two pairs are
        ' separated by exactly one entry.
        InitConfig(208) = 2
        InitConfig(209) = 2
        InitConfig(210) = 0
        InitConfig(211) = 2
        InitConfig(212) = 2
        InitConfig(213) = 0
        InitConfig(214) = 0
        InitConfig(215) = 0
        InitConfig(216) = 5
        InitConfig(217) = 30
        InitConfig(218) = 0
        InitConfig(219) = 0
        InitConfig(220) = 0
        InitConfig(221) = 0
        InitConfig(222) = 0
        InitConfig(223) = 0
        InitConfig(224) = 0
        InitConfig(225) = 0
        InitConfig(226) = 0
        InitConfig(227) = 0
        InitConfig(228) = 0
        InitConfig(229) = 8224
        InitConfig(230) = 8224
        InitConfig(231) = 8224
        InitConfig(232) = 8224
        InitConfig(233) = 8224
        InitConfig(234) = 8224
        InitConfig(235) = 8224
        InitConfig(236) = 8224
        InitConfig(237) = 8224
        InitConfig(238) = 8224
        InitConfig(239) = 8224
        InitConfig(240) = 8224
        InitConfig(241) = 8224
        InitConfig(242) = 8224
        InitConfig(243) = 8224
        InitConfig(244) = 8224
        InitConfig(245) = 8224
        InitConfig(246) = 8224
        InitConfig(247) = 8224
        InitConfig(248) = 8224
        InitConfig(249) = 8224
        InitConfig(250) = 8224
        InitConfig(251) = 8224
        InitConfig(252) = 8224
        InitConfig(253) = 8224
        InitConfig(254) = 8224
        InitConfig(255) = 8224
        InitConfig(256) = 8224
        InitConfig(257) = 8224
        InitConfig(258) = 8224
        ' Index 259 ends the run of repeated values and holds 1. It is followed by zeros from 260
        ' to 265.
        InitConfig(259) = 1
        InitConfig(260) = 0
        InitConfig(261) = 0
        InitConfig(262) = 0
        InitConfig(263) = 0
        InitConfig(264) = 0
        InitConfig(265) = 0
        ' From 266 to 285 the entries fall into five runs of four. Four of these runs begin 192,
        ' 168, 10 and differ only in their fourth value: 100, 1, 1 and 25. The run from 270 to 273
        ' holds 255, 255, 255, 0. Each value takes one whole entry.
        InitConfig(266) = 192
        InitConfig(267) = 168
        InitConfig(268) = 10
        InitConfig(269) = 100
        InitConfig(270) = 255
        InitConfig(271) = 255
        InitConfig(272) = 255
        InitConfig(273) = 0
        InitConfig(274) = 192
        InitConfig(275) = 168
        InitConfig(276) = 10
        InitConfig(277) = 1
        InitConfig(278) = 192
        InitConfig(279) = 168
        InitConfig(280) = 10
        InitConfig(281) = 1
        InitConfig(282) = 192
        InitConfig(283) = 168
        InitConfig(284) = 10
        InitConfig(285) = 25
        ' Index 287 is the highest one written. New entries up to index 292 still fit the array
        ' created by IndataConfig_Init, but anything higher needs a larger ReDim bound there
        ' first.
        InitConfig(286) = 502
        InitConfig(287) = 502
    End Sub

    ''' <summary>
    ''' A call returns at once without reading or changing InitConfig.
    ''' </summary>
    Public Sub GetPrintName()

    End Sub

End Module
