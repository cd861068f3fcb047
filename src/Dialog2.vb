''' <summary>
''' Implements a license-key dialog that checks a typed six-digit key, stores an encoded copy of it,
''' and hands control back to the main form Form1. Button1_Click reads TextBox1 and copies the
''' trimmed key into Label5. It rejects the key unless its weighted digit sum hits one of three
''' targets. It maps each digit through a position table, appends a random three-digit suffix, and
''' writes the result with setup data to a file in a folder on the current drive. It then clears
''' Form1's trial flag and label. Every exit path (Button1 success, Button2, FormClosing) calls
''' ret_form1, hides this dialog and re-enables Form1, so Form1 is expected to disable itself before
''' showing it. minsyou runs only for one of the three sum targets and reads the key back from
''' Label5.
''' </summary>
Public Class Dialog2

    ''' <summary>
    ''' Win32 SetWindowPos, declared with 32-bit Integer parameters; ret_form1 uses it only to
    ''' change the window's z-order.
    ''' </summary>
    Private Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, _
    ByVal hWndInsertAfter As Integer, _
    ByVal X As Integer, _
    ByVal Y As Integer, _
    ByVal cx As Integer, _
    ByVal cy As Integer, _
    ByVal wFlags As Integer) As Integer

    ''' <summary>
    ''' Special insert-after handle that drops the window out of the always-on-top band; ret_form1
    ''' passes it.
    ''' </summary>
    Private Const HWND_NOTOPMOST As Short = -2
    Private Const HWND_TOPMOST As Short = -1
    ''' <summary>
    ''' These flags are ORed as 1 Or 2 Or &amp;H40 = &amp;H43: keep the current size, keep the
    ''' current position, and show the window, so that only the z-order changes.
    ''' </summary>
    Private Const SWP_NOSIZE As Short = &H1S
    Private Const SWP_NOMOVE As Short = &H2S
    Private Const SWP_SHOWWINDOW As Short = &H40S

    ''' <summary>
    ''' Runs after a successful registration whose weighted digit sum was 876, called from
    ''' Button1_Click. It compares the entered key with a fixed list and shows a message box. It
    ''' also fills a local array with HTML lines for a user-registration form. The array is local,
    ''' so it is discarded when the Sub returns.
    ''' </summary>
    Private Sub minsyou()
        Dim ss(200) As String
        Dim mstr As String
        Dim pstr As String
        Dim sss(627) As String
        Dim nstr As String
        Dim ii As Integer

        ' Label5 was set to the same trimmed key in Button1_Click just before this Sub is called,
        ' so mstr and pstr normally hold the same text here.
        mstr = RTrim(LTrim(Label5.Text)) '暗号化する前のライセンスキーとする

        pstr = RTrim(LTrim(TextBox1.Text))

        ' The list fills indices 1 to 627 of sss. Index 0 stays Nothing, and the loop below never
        ' reads it.
        sss(1) = "745918"
        sss(2) = "224754"
        sss(3) = "416634"
        sss(4) = "314365"
        sss(5) = "692744"
        sss(6) = "566127"
        sss(7) = "945624"
        sss(8) = "632374"
        sss(9) = "251193"
        sss(10) = "314853"
        sss(11) = "364249"
        sss(12) = "343464"
        sss(13) = "921772"
        sss(14) = "477411"
        sss(15) = "618512"
        sss(16) = "294146"
        sss(17) = "743258"
        sss(18) = "914353"
        sss(19) = "547514"
        sss(20) = "137234"
        sss(21) = "513664"
        sss(22) = "291567"
        sss(23) = "483447"
        sss(24) = "372563"
        sss(25) = "954727"
        sss(26) = "741574"
        sss(27) = "814256"
        sss(28) = "894134"
        sss(29) = "142481"
        sss(30) = "813849"
        sss(31) = "613273"
        sss(32) = "851181"
        sss(33) = "112487"
        sss(34) = "523174"
        sss(35) = "277217"
        sss(36) = "583544"
        sss(37) = "432668"
        sss(38) = "262956"
        sss(39) = "925628"
        sss(40) = "842948"
        sss(41) = "381666"
        sss(42) = "961658"
        sss(43) = "775912"
        sss(44) = "166821"
        sss(45) = "656226"
        sss(46) = "911774"
        sss(47) = "872942"
        sss(48) = "727224"
        sss(49) = "833357"
        sss(50) = "556617"
        sss(51) = "733748"
        sss(52) = "343952"
        sss(53) = "165926"
        sss(54) = "251681"
        sss(55) = "962553"
        sss(56) = "248118"
        sss(57) = "893239"
        sss(58) = "419213"
        sss(59) = "984721"
        sss(60) = "195432"
        sss(61) = "913946"
        sss(62) = "736815"
        sss(63) = "491273"
        sss(64) = "476516"
        sss(65) = "226438"
        sss(66) = "481275"
        sss(67) = "643649"
        sss(68) = "814744"
        sss(69) = "367316"
        sss(70) = "665329"
        sss(71) = "375142"
        sss(72) = "933942"
        sss(73) = "576125"
        sss(74) = "566615"
        sss(75) = "433563"
        sss(76) = "612866"
        sss(77) = "143758"
        sss(78) = "821187"
        sss(79) = "154163"
        sss(80) = "821675"
        sss(81) = "585716"
        sss(82) = "926523"
        sss(83) = "716819"
        sss(84) = "345636"
        sss(85) = "292462"
        sss(86) = "231685"
        sss(87) = "331782"
        sss(88) = "515348"
        sss(89) = "791946"
        sss(90) = "495617"
        sss(91) = "263363"
        sss(92) = "691849"
        sss(93) = "452176"
        sss(94) = "722961"
        sss(95) = "241195"
        sss(96) = "781948"
        sss(97) = "923944"
        sss(98) = "912181"
        sss(99) = "425737"
        sss(100) = "561864"
        sss(101) = "545342"
        sss(102) = "484342"
        sss(103) = "715542"
        sss(104) = "782355"
        sss(105) = "655819"
        sss(106) = "586611"
        sss(107) = "313958"
        sss(108) = "874138"
        sss(109) = "532765"
        sss(110) = "661473"
        sss(111) = "382561"
        sss(112) = "416146"
        sss(113) = "491761"
        sss(114) = "474832"
        sss(115) = "952555"
        sss(116) = "285531"
        sss(117) = "319116"
        sss(118) = "684918"
        sss(119) = "146337"
        sss(120) = "374735"
        sss(121) = "551378"
        sss(122) = "651475"
        sss(123) = "993336"
        sss(124) = "381178"
        sss(125) = "744641"
        sss(126) = "368211"
        sss(127) = "753744"
        sss(128) = "537516"
        sss(129) = "426144"
        sss(130) = "538411"
        sss(131) = "136339"
        sss(132) = "721578"
        sss(133) = "682258"
        sss(134) = "544935"
        sss(135) = "162859"
        sss(136) = "612378"
        sss(137) = "523662"
        sss(138) = "651963"
        sss(139) = "353462"
        sss(140) = "855525"
        sss(141) = "726817"
        sss(142) = "991164"
        sss(143) = "444838"
        sss(144) = "862944"
        sss(145) = "194537"
        sss(146) = "853841"
        sss(147) = "442178"
        sss(148) = "992929"
        sss(149) = "172857"
        sss(150) = "872454"
        sss(151) = "893727"
        sss(152) = "942557"
        sss(153) = "935626"
        sss(154) = "974235"
        sss(155) = "552273"
        sss(156) = "462174"
        sss(157) = "693151"
        sss(158) = "736327"
        sss(159) = "466518"
        sss(160) = "935138"
        sss(161) = "542763"
        sss(162) = "916525"
        sss(163) = "714647"
        sss(164) = "843843"
        sss(165) = "321296"
        sss(166) = "144165"
        sss(167) = "485619"
        sss(168) = "671471"
        sss(169) = "534449"
        sss(170) = "455731"
        sss(171) = "724645"
        sss(172) = "772845"
        sss(173) = "273361"
        sss(174) = "974723"
        sss(175) = "336533"
        sss(176) = "762359"
        sss(177) = "429211"
        sss(178) = "396415"
        sss(179) = "843355"
        sss(180) = "884136"
        sss(181) = "281569"
        sss(182) = "215651"
        sss(183) = "191958"
        sss(184) = "592647"
        sss(185) = "386417"
        sss(186) = "163754"
        sss(187) = "642372"
        sss(188) = "784527"
        sss(189) = "544447"
        sss(190) = "683153"
        sss(191) = "836912"
        sss(192) = "233857"
        sss(193) = "692256"
        sss(194) = "575718"
        sss(195) = "354739"
        sss(196) = "753256"
        sss(197) = "411883"
        sss(198) = "197116"
        sss(199) = "244262"
        sss(200) = "641477"
        sss(201) = "346531"
        sss(202) = "282952"
        sss(203) = "526241"
        sss(204) = "647123"
        sss(205) = "622864"
        sss(206) = "331294"
        sss(207) = "334361"
        sss(208) = "473937"
        sss(209) = "594819"
        sss(210) = "462662"
        sss(211) = "743746"
        sss(212) = "864628"
        sss(213) = "613761"
        sss(214) = "163266"
        sss(215) = "647611"
        sss(216) = "442666"
        sss(217) = "774529"
        sss(218) = "755916"
        sss(219) = "246434"
        sss(220) = "631479"
        sss(221) = "534937"
        sss(222) = "571374"
        sss(223) = "355634"
        sss(224) = "132483"
        sss(225) = "552761"
        sss(226) = "483935"
        sss(227) = "435247"
        sss(228) = "754151"
        sss(229) = "984233"
        sss(230) = "233369"
        sss(231) = "115554"
        sss(232) = "461279"
        sss(233) = "573546"
        sss(234) = "541868"
        sss(235) = "311786"
        sss(236) = "231197"
        sss(237) = "811189"
        sss(238) = "831673"
        sss(239) = "884624"
        sss(240) = "464346"
        sss(241) = "943452"
        sss(242) = "253365"
        sss(243) = "625931"
        sss(244) = "635441"
        sss(245) = "827321"
        sss(246) = "624548"
        sss(247) = "511492"
        sss(248) = "894622"
        sss(249) = "836424"
        sss(250) = "731576"
        sss(251) = "374247"
        sss(252) = "983338"
        sss(253) = "435735"
        sss(254) = "675327"
        sss(255) = "891555"
        sss(256) = "258116"
        sss(257) = "627615"
        sss(258) = "535832"
        sss(259) = "993824"
        sss(260) = "746813"
        sss(261) = "312193"
        sss(262) = "117726"
        sss(263) = "267219"
        sss(264) = "445245"
        sss(265) = "734155"
        sss(266) = "132971"
        sss(267) = "342569"
        sss(268) = "991652"
        sss(269) = "217335"
        sss(270) = "765914"
        sss(271) = "911286"
        sss(272) = "632862"
        sss(273) = "924351"
        sss(274) = "153268"
        sss(275) = "835529"
        sss(276) = "542275"
        sss(277) = "284636"
        sss(278) = "762847"
        sss(279) = "883729"
        sss(280) = "533172"
        sss(281) = "973828"
        sss(282) = "564443"
        sss(283) = "913458"
        sss(284) = "256432"
        sss(285) = "863351"
        sss(286) = "371668"
        sss(287) = "124169"
        sss(288) = "245539"
        sss(289) = "971656"
        sss(290) = "921284"
        sss(291) = "675815"
        sss(292) = "727712"
        sss(293) = "471765"
        sss(294) = "317432"
        sss(295) = "221687"
        sss(296) = "146825"
        sss(297) = "775424"
        sss(298) = "676222"
        sss(299) = "391664"
        sss(300) = "246922"
        sss(301) = "352567"
        sss(302) = "312681"
        sss(303) = "634546"
        sss(304) = "384245"
        sss(305) = "341292"
        sss(306) = "914841"
        sss(307) = "118621"
        sss(308) = "222582"
        sss(309) = "324363"
        sss(310) = "871559"
        sss(311) = "981166"
        sss(312) = "461767"
        sss(313) = "322191"
        sss(314) = "734643"
        sss(315) = "472172"
        sss(316) = "287215"
        sss(317) = "592159"
        sss(318) = "365632"
        sss(319) = "236924"
        sss(320) = "234264"
        sss(321) = "653159"
        sss(322) = "717714"
        sss(323) = "971168"
        sss(324) = "297213"
        sss(325) = "454836"
        sss(326) = "495129"
        sss(327) = "272466"
        sss(328) = "323468"
        sss(329) = "237331"
        sss(330) = "615933"
        sss(331) = "447417"
        sss(332) = "522767"
        sss(333) = "136827"
        sss(334) = "126829"
        sss(335) = "564931"
        sss(336) = "335638"
        sss(337) = "551866"
        sss(338) = "546619"
        sss(339) = "137722"
        sss(340) = "513176"
        sss(341) = "763742"
        sss(342) = "451769"
        sss(343) = "595226"
        sss(344) = "663157"
        sss(345) = "293739"
        sss(346) = "833845"
        sss(347) = "831185"
        sss(348) = "644544"
        sss(349) = "981654"
        sss(350) = "785422"
        sss(351) = "983826"
        sss(352) = "387312"
        sss(353) = "515836"
        sss(354) = "853353"
        sss(355) = "636718"
        sss(356) = "685813"
        sss(357) = "765426"
        sss(358) = "932559"
        sss(359) = "192365"
        sss(360) = "122485"
        sss(361) = "134655"
        sss(362) = "623271"
        sss(363) = "646716"
        sss(364) = "125552"
        sss(365) = "182855"
        sss(366) = "826426"
        sss(367) = "673643"
        sss(368) = "732471"
        sss(369) = "518415"
        sss(370) = "114659"
        sss(371) = "376419"
        sss(372) = "525834"
        sss(373) = "362565"
        sss(374) = "117238"
        sss(375) = "585228"
        sss(376) = "393836"
        sss(377) = "134167"
        sss(378) = "773252"
        sss(379) = "411395"
        sss(380) = "464834"
        sss(381) = "841183"
        sss(382) = "712475"
        sss(383) = "682746"
        sss(384) = "144653"
        sss(385) = "224266"
        sss(386) = "637125"
        sss(387) = "333954"
        sss(388) = "329114"
        sss(389) = "826914"
        sss(390) = "455243"
        sss(391) = "811677"
        sss(392) = "712963"
        sss(393) = "994231"
        sss(394) = "227333"
        sss(395) = "474344"
        sss(396) = "654542"
        sss(397) = "576613"
        sss(398) = "815151"
        sss(399) = "166333"
        sss(400) = "881557"
        sss(401) = "766321"
        sss(402) = "377314"
        sss(403) = "127724"
        sss(404) = "756323"
        sss(405) = "355146"
        sss(406) = "217823"
        sss(407) = "722473"
        sss(408) = "933454"
        sss(409) = "223859"
        sss(410) = "516243"
        sss(411) = "834252"
        sss(412) = "641965"
        sss(413) = "274638"
        sss(414) = "413567"
        sss(415) = "792841"
        sss(416) = "972551"
        sss(417) = "852458"
        sss(418) = "221199"
        sss(419) = "394243"
        sss(420) = "211689"
        sss(421) = "661961"
        sss(422) = "216928"
        sss(423) = "516731"
        sss(424) = "253853"
        sss(425) = "683641"
        sss(426) = "421393"
        sss(427) = "225161"
        sss(428) = "172369"
        sss(429) = "627127"
        sss(430) = "582649"
        sss(431) = "278112"
        sss(432) = "418318"
        sss(433) = "316537"
        sss(434) = "486514"
        sss(435) = "816428"
        sss(436) = "112975"
        sss(437) = "841671"
        sss(438) = "414462"
        sss(439) = "155928"
        sss(440) = "875521"
        sss(441) = "173752"
        sss(442) = "718121"
        sss(443) = "631967"
        sss(444) = "816916"
        sss(445) = "268114"
        sss(446) = "241683"
        sss(447) = "596121"
        sss(448) = "755428"
        sss(449) = "653647"
        sss(450) = "328219"
        sss(451) = "525346"
        sss(452) = "663645"
        sss(453) = "615445"
        sss(454) = "113382"
        sss(455) = "751572"
        sss(456) = "154651"
        sss(457) = "454348"
        sss(458) = "874626"
        sss(459) = "448312"
        sss(460) = "294634"
        sss(461) = "214268"
        sss(462) = "617617"
        sss(463) = "637613"
        sss(464) = "593542"
        sss(465) = "965132"
        sss(466) = "557512"
        sss(467) = "672748"
        sss(468) = "156823"
        sss(469) = "118133"
        sss(470) = "284148"
        sss(471) = "923456"
        sss(472) = "122973"
        sss(473) = "846422"
        sss(474) = "252958"
        sss(475) = "425249"
        sss(476) = "792353"
        sss(477) = "436142"
        sss(478) = "438314"
        sss(479) = "282464"
        sss(480) = "324851"
        sss(481) = "554933"
        sss(482) = "862456"
        sss(483) = "326535"
        sss(484) = "296318"
        sss(485) = "694428"
        sss(486) = "931282"
        sss(487) = "823847"
        sss(488) = "153756"
        sss(489) = "782843"
        sss(490) = "964725"
        sss(491) = "185922"
        sss(492) = "955622"
        sss(493) = "561376"
        sss(494) = "744153"
        sss(495) = "685325"
        sss(496) = "234752"
        sss(497) = "737222"
        sss(498) = "348215"
        sss(499) = "617129"
        sss(500) = "243367"
        sss(501) = "215163"
        sss(502) = "562271"
        sss(503) = "622376"
        sss(504) = "471277"
        sss(505) = "445733"
        sss(506) = "467413"
        sss(507) = "156335"
        sss(508) = "812572"
        sss(509) = "323956"
        sss(510) = "182367"
        sss(511) = "175436"
        sss(512) = "226926"
        sss(513) = "394731"
        sss(514) = "752849"
        sss(515) = "265535"
        sss(516) = "717226"
        sss(517) = "714159"
        sss(518) = "164161"
        sss(519) = "512769"
        sss(520) = "243855"
        sss(521) = "845527"
        sss(522) = "656714"
        sss(523) = "726329"
        sss(524) = "666224"
        sss(525) = "345148"
        sss(526) = "263851"
        sss(527) = "473449"
        sss(528) = "192853"
        sss(529) = "151584"
        sss(530) = "657121"
        sss(531) = "421881"
        sss(532) = "746325"
        sss(533) = "581372"
        sss(534) = "183262"
        sss(535) = "262468"
        sss(536) = "563548"
        sss(537) = "817323"
        sss(538) = "236436"
        sss(539) = "772357"
        sss(540) = "165438"
        sss(541) = "214756"
        sss(542) = "817811"
        sss(543) = "528413"
        sss(544) = "275533"
        sss(545) = "131588"
        sss(546) = "358213"
        sss(547) = "673155"
        sss(548) = "227821"
        sss(549) = "212584"
        sss(550) = "945136"
        sss(551) = "823359"
        sss(552) = "127236"
        sss(553) = "431391"
        sss(554) = "255537"
        sss(555) = "524939"
        sss(556) = "493933"
        sss(557) = "763254"
        sss(558) = "621969"
        sss(559) = "321784"
        sss(560) = "665817"
        sss(561) = "128131"
        sss(562) = "554445"
        sss(563) = "496512"
        sss(564) = "646228"
        sss(565) = "423565"
        sss(566) = "824742"
        sss(567) = "124657"
        sss(568) = "443561"
        sss(569) = "756811"
        sss(570) = "428316"
        sss(571) = "595714"
        sss(572) = "586123"
        sss(573) = "426632"
        sss(574) = "794525"
        sss(575) = "364737"
        sss(576) = "535344"
        sss(577) = "173264"
        sss(578) = "964237"
        sss(579) = "865523"
        sss(580) = "457415"
        sss(581) = "824254"
        sss(582) = "338217"
        sss(583) = "666712"
        sss(584) = "437419"
        sss(585) = "311298"
        sss(586) = "695323"
        sss(587) = "141586"
        sss(588) = "882452"
        sss(589) = "556129"
        sss(590) = "383838"
        sss(591) = "625443"
        sss(592) = "954239"
        sss(593) = "391176"
        sss(594) = "272954"
        sss(595) = "574441"
        sss(596) = "187118"
        sss(597) = "527518"
        sss(598) = "185434"
        sss(599) = "176331"
        sss(600) = "724157"
        sss(601) = "936521"
        sss(602) = "481763"
        sss(603) = "493445"
        sss(604) = "452664"
        sss(605) = "184539"
        sss(606) = "522279"
        sss(607) = "384733"
        sss(608) = "261191"
        sss(609) = "175924"
        sss(610) = "161582"
        sss(611) = "333466"
        sss(612) = "357318"
        sss(613) = "465241"
        sss(614) = "339112"
        sss(615) = "147232"
        sss(616) = "532277"
        sss(617) = "695811"
        sss(618) = "852946"
        sss(619) = "944729"
        sss(620) = "365144"
        sss(621) = "393348"
        sss(622) = "571862"
        sss(623) = "694916"
        sss(624) = "463939"
        sss(625) = "415739"
        sss(626) = "791458"
        sss(627) = "955134"

        ' The default message is the row of asterisks. It changes only when the key exactly equals
        ' one of the first 73 list entries, for example sss(5) but not sss(100). A match later in
        ' the list has no effect, and several matches give the same result as one.
        nstr = "*****************"
        For ii = 1 To 627
            If sss(ii) = pstr AndAlso ii < 74 Then nstr = "株式会社 見本商事 管理部"
        Next

        ' The message is always shown once, whether or not a match was found.
        MsgBox(nstr)

        ' ss(1) to ss(185) hold one HTML page line each. The key from Label5 is spliced into the
        ' value of the T6 input at ss(155). Slots 186 to 200 stay Nothing.
        ss(1) = "<html>"
        ss(2) = ""
        ss(3) = "<head>"
        ss(4) = "<meta http-equiv='Content-Language' content='ja'>"
        ss(5) = "<meta name='GENERATOR' content='Microsoft FrontPage 12.0'>"
        ss(6) = "<meta name='ProgId' content='FrontPage.Editor.Document'>"
        ss(7) = "<meta http-equiv='Content-Type' content='text/html; charset=shift_jis'>"
        ss(8) = "<title>サンプルソフト工房　マークシート関連商品へのお問い合わせフォーム</title>"
        ss(9) = "<style type='text/css'>"
        ss(10) = ".style9 {"
        ss(11) = vbTab & "text-align: left;"
        ss(12) = vbTab & "border: 1px solid #FFFFFF;"
        ss(13) = vbTab & "background-color: #000080;"
        ss(14) = vbTab & vbTab & vbTab & vbTab & "color: #FFFFFF;"
        ss(15) = "}"
        ss(16) = ".style14 {"
        ss(17) = vbTab & "font-size: x-large;"
        ss(18) = vbTab & vbTab & vbTab & vbTab & "text-align: left;"
        ss(19) = "}"
        ss(20) = ".style16 {"
        ss(21) = vbTab & "font-weight: bold;"
        ss(22) = vbTab & "color: #FFFFFF;"
        ss(23) = vbTab & vbTab & vbTab & vbTab & "font-size: large;"
        ss(24) = "}"
        ss(25) = ".style2 {"
        ss(26) = vbTab & "font-size: x-small;"
        ss(27) = "}"
        ss(28) = ".style13 {"
        ss(29) = vbTab & "color: #FFFF00;"
        ss(30) = "}"
        ss(31) = ".style12 {"
        ss(32) = vbTab & "border-style: solid;"
        ss(33) = vbTab & vbTab & vbTab & vbTab & "border-color: #FFFFFF;"
        ss(34) = "background-color: #000080;"
        ss(35) = "}"
        ss(36) = ".style10 {"
        ss(37) = vbTab & "font-weight: bold;"
        ss(38) = vbTab & "border: 0 solid #EEEEFF;"
        ss(39) = "}"
        ss(40) = ".style28 {"
        ss(41) = vbTab & "border: 0 solid #EEEEFF;"
        ss(42) = "}"
        ss(43) = ".style29 {"
        ss(44) = vbTab & "color: #FF0000;"
        ss(45) = vbTab & "font-size: xx-small;"
        ss(46) = "}"
        ss(47) = ".style31 {"
        ss(48) = vbTab & vbTab & vbTab & vbTab & "border: 1px solid #000080;"
        ss(49) = vbTab & vbTab & vbTab & vbTab & "background-color: #000080;"
        ss(50) = "}"
        ss(51) = ".style32 {"
        ss(52) = vbTab & vbTab & vbTab & vbTab & "text-align: left;"
        ss(53) = "}"
        ss(54) = ".style33 {"
        ss(55) = vbTab & vbTab & vbTab & vbTab & "text-align: center;"
        ss(56) = "}"
        ss(57) = ".style34 {"
        ss(58) = vbTab & vbTab & vbTab & vbTab & "font-size: medium;"
        ss(59) = "}"
        ss(60) = "</style>"
        ss(61) = "</head>"
        ss(62) = ""
        ss(63) = "<body>"
        ss(64) = ""
        ss(65) = "<p>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;"
        ss(66) = ""
        ss(67) = ""
        ss(68) = ""
        ss(69) = "      </p>"
        ss(70) = "<center>"
        ss(71) = ""
        ss(72) = ""
        ss(73) = ""
        ss(74) = "        <table border='1' cellpadding='0' cellspacing='0' style='border-collapse: collapse' bordercolor='#e0e0e0' width='860' id='AutoNumber2' bgcolor='#e0e0e0' height='1'>"
        ss(75) = ""
        ss(76) = "        <tr>"
        ss(77) = ""
        ss(78) = "          <td height='335' bgcolor='#EEEEFF' valign='top' style='width: 829px'>"
        ss(79) = ""
        ss(80) = "                        <p align='center'>"
        ss(81) = ""
        ss(82) = "                        　　<br>"
        ss(83) = ""
        ss(84) = "                        </p>"
        ss(85) = ""
        ss(86) = "                "
        ss(87) = ""
        ss(88) = "                        <table border='0' align='center' cellpadding='0' cellspacing='0' style='border-collapse: collapse; width: 100%;' bordercolor='#111111' height='43'>"
        ss(89) = ""
        ss(90) = "                          <tr>"
        ss(91) = ""
        ss(92) = "                            <td colspan='2' style='height: 57px'>"
        ss(93) = "                            "
        ss(94) = "                            "
        ss(95) = "                  <table class='style31'><tr>"
        ss(96) = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class='style9' style='width: 441px'>          "
        ss(97) = ""
        ss(98) = "                "
        ss(99) = ""
        ss(100) = "                  <strong><span class='style34'>らくらくマークシート</span></strong>"
        ss(101) = vbTab & vbTab & vbTab & vbTab & vbTab & "<span class='style2'>のご利用ありがとうございます。<br>"
        ss(102) = vbTab & vbTab & vbTab & vbTab & vbTab & "<br>"
        ss(103) = vbTab & vbTab & vbTab & vbTab & vbTab & "以下の登録内容に誤りがなければ、OKボタンをクリックして認証作業を終了してください。</span></td>"
        ss(104) = "                  <td style='border-width: 1px; width: 472px' class='style12'>"
        ss(105) = vbTab & vbTab & vbTab & vbTab & vbTab & "<img src='http://www.marksheet-info.example/logo.gif' width='96' height='68' style='float: left; vertical-align: middle'><span class='style14'><font class='style16'>マークシート<br>"
        ss(106) = vbTab & vbTab & vbTab & vbTab & vbTab & "簡単作成・読取り<br>"
        ss(107) = "                  「らくらくマークシート</font></span><font class='style16'><span class='style2'>Ver1.3&nbsp;<span class='style14'>」</span></span></font>"
        ss(108) = "                  "
        ss(109) = "                  "
        ss(110) = "                  "
        ss(111) = "                  <br>"
        ss(112) = vbTab & vbTab & vbTab & vbTab & vbTab & "　<span class='style13'><font class='style16'><span class='style2'><span class='style14'>　　　　　　　　　　　　　　　　<a style='color: #00FFFF; font-size: small; background-color: #000080' href='http://www.marksheet-info.example/easymark/easyhlp.html'>詳細</a></span></span></font>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; 　　　　　　　　　　　</span></td>"
        ss(113) = "                  </tr>"
        ss(114) = "                  </table>"
        ss(115) = "                  "
        ss(116) = "                  "
        ss(117) = "                  </td>"
        ss(118) = ""
        ss(119) = "                          </tr>"
        ss(120) = ""
        ss(121) = "                          <tr>"
        ss(122) = ""
        ss(123) = "                            <td valign='top' style='width: 49%' class='style10'>"
        ss(124) = ""
        ss(125) = "                        &nbsp;</td>"
        ss(126) = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
        ss(127) = ""
        ss(128) = "                            <td valign='top' class='style28' style='width: 77%'>"
        ss(129) = ""
        ss(130) = ""
        ss(131) = "                  &nbsp;</td>"
        ss(132) = ""
        ss(133) = "                          </tr>"
        ss(134) = ""
        ss(135) = "                        </table>"
        ss(136) = ""
        ss(137) = "                        <table border='0' align='center' cellpadding='0' cellspacing='0' style='border-collapse: collapse; width: 100%;' bordercolor='#111111' height='43'>"
        ss(138) = ""
        ss(139) = "                          <tr>"
        ss(140) = ""
        ss(141) = "                            <td height='1' valign='top' bgcolor='#FFFFEE' style='width: 121%'>"
        ss(142) = ""
        ss(143) = "                  <span style='background-color: #EEFFFF'>"
        ss(144) = ""
        ss(145) = "                  <font color='#0000FF'>"
        ss(146) = "                  <br>"
        ss(147) = "                  <p align='right' style='color: #000000'>2015.2.11&nbsp;&nbsp;&nbsp;&nbsp; 合同会社　サンプルソフト工房</p></font></span>"
        ss(148) = vbTab & vbTab & vbTab & vbTab & vbTab & "<form method='POST' action='toiawase.php'>"
        ss(149) = "                    <b><font color='#003399'>【ユーザー登録フォーム】</font></b><p>　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　　<a target='_blank' href='http://www.marksheet-info.example/kojin_joho.html' style='background-color: #FFFFCC; text-align: center;'>当社個人情報の取り扱い</a></p>"
        ss(150) = "                    <p>　</p>"
        ss(151) = "                    <p>　　　　　ユーザー氏名・法人名<span class='style29'><strong>　　　　　必須</strong></span><input type='text' name='T7' size='61'>　　</p>"
        ss(152) = "                    <p>　　　　　（回答送信用）メールアドレス<span class='style29'><strong>必須</strong></span><input type='text' name='T1' size='61'>　　</p>"
        ss(153) = "                    <p>　　　　　（回答送信用）メールアドレス<span class='style29'><strong>必須</strong></span><input type='text' name='T5' size='61'>　<br>"
        ss(154) = vbTab & vbTab & vbTab & vbTab & vbTab & "　　　　　　※確認用、お手数ですがもう一度入力してください　</p>"
        ' mstr is inserted unescaped between single quotes. A trimmed six-character key that
        ' passed the checksum in Button1_Click can only change the markup if it contains a quote.
        ss(155) = "                    <p>　　　　　ライセンスキー<span class='style29'><strong>　　　　　　　　　　　必須</strong></span><input type='text' name='T6' size='6' value='" & mstr & "'>　　</p>"
        ss(156) = "                    <p>&nbsp;</p>"
        ss(157) = vbTab & vbTab & vbTab & vbTab & vbTab & "<p class='style32'>　　　　　※以下にご意見ご質問などをご記入ください。<span class='style29'><strong>（任意）</strong></span><p class='style33'>"
        ss(158) = vbTab & vbTab & vbTab & vbTab & vbTab & "<textarea name='T2' rows='10' style='width: 640px'></textarea>　　　　　　　　　　　　　　</p>"
        ss(159) = "                    <p align='center'><input type='submit' value='送信' name='B1'><input type='reset' value='リセット' name='B2'></p>"
        ss(160) = "                    <hr>"
        ss(161) = "                  </form>"
        ss(162) = "                            </td>"
        ss(163) = ""
        ss(164) = "                          </tr>"
        ss(165) = ""
        ss(166) = "                        </table>"
        ss(167) = ""
        ss(168) = "                  " & vbTab & vbTab & "<font size='2' face='ＭＳ Ｐゴシック'>"
        ss(169) = ""
        ss(170) = "                  <p align='left'>&nbsp; </p>"
        ss(171) = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</font>"
        ss(172) = ""
        ss(173) = "                  </td>"
        ss(174) = ""
        ss(175) = "        </tr>"
        ss(176) = ""
        ss(177) = "                "
        ss(178) = ""
        ss(179) = "        </table>"
        ss(180) = ""
        ss(181) = "        </center>"
        ss(182) = ""
        ss(183) = "      </body>"
        ss(184) = ""
        ss(185) = "</html>"

    End Sub

    ''' <summary>
    ''' Sets DialogResult to OK before Close so that a caller using ShowDialog would receive OK. The
    ''' Sub has no Handles clause, so it runs only if it is wired to an event elsewhere.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' Same as the OK handler but returns Cancel, and it also needs outside wiring to run.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hides the dialog, launches Internet Explorer on the product page through the Process1
    ''' component, and then shows the dialog again.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As _
System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.Visible = False
        Process1.StartInfo.Arguments = "http://www.marksheet-info.example/index.html"
        Process1.StartInfo.FileName = "iexplore.exe"
        Process1.EnableRaisingEvents = True

        ' Start returns as soon as the browser process is launched. Me.Show therefore runs right
        ' away instead of waiting for the browser to close, and the dialog is hidden only briefly.
        Process1.Start()
        Me.Show()

    End Sub

    ''' <summary>
    ''' Removes the always-on-top state from this dialog while keeping its position and size.
    ''' Button1_Click, Button2_Click and FormClosing all call it before hiding the dialog.
    ''' </summary>
    Private Sub ret_form1()
        '元に戻す
        SetWindowPos((Me.Handle.ToInt32), HWND_NOTOPMOST, 0, 0, 0, 0, (SWP_NOSIZE Or SWP_NOMOVE Or SWP_SHOWWINDOW))

    End Sub

    ''' <summary>
    ''' Validates the key in TextBox1 and, on success, writes license data files. Control leaves
    ''' through one of two labels: chuushi shows an error and keeps the dialog open, and N1 restores
    ''' the z-order, hides the dialog and re-enables Form1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim dirs As String

        Dim ii As Integer
        Dim ret_str As String
        Dim moto As String
        Dim gyaku As Integer
        Dim strings As String

        Dim ari(6) As Integer
        Dim ckdir As String
        Dim chisu As Integer
        Dim ana_array(7, 9) As Object
        ' Form1.cur_dir gives the folder where the original data file org_mark_sheet_data_0000.txt
        ' is expected. If it is empty, Substring(-1, 1) below throws ArgumentOutOfRangeException.
        dirs = Form1.cur_dir


        '読込みを行なう最後に暗号化したものをかきこむ
        If dirs.Substring(Len(dirs) - 1, 1) = "\" Then
        Else
            ' The trailing backslash is required because later paths are built by plain
            ' concatenation, as in dirs & "org_mark_sheet_data_0000.txt".
            dirs = dirs & "\"
        End If

        'ファイル名は変えない。書き換えを許しているため必勝法を防ぐため、解析の際の科略を変える
        ana_array(1, 0) = 9
        ' ana_array acts as a substitution table. The first index is the digit's position in the
        ' key (1 to 6), and the second is the digit value (0 to 9). The encoding loop reads
        ' ana_array(position, digit).
        ana_array(2, 0) = 9
        ana_array(3, 0) = 7
        ana_array(4, 0) = 6
        ana_array(5, 0) = 2
        ana_array(6, 0) = 1
        ana_array(7, 0) = 0

        ana_array(1, 1) = 0
        ana_array(2, 1) = 4
        ana_array(3, 1) = 8
        ana_array(4, 1) = 1
        ana_array(5, 1) = 3
        ana_array(6, 1) = 7
        ana_array(7, 1) = 1

        ana_array(1, 2) = 2
        ana_array(2, 2) = 7
        ana_array(3, 2) = 4
        ana_array(4, 2) = 7
        ana_array(5, 2) = 8
        ana_array(6, 2) = 3
        ana_array(7, 2) = 2

        ana_array(1, 3) = 4
        ana_array(2, 3) = 8
        ana_array(3, 3) = 2
        ana_array(4, 3) = 0
        ana_array(5, 3) = 4
        ana_array(6, 3) = 4
        ana_array(7, 3) = 3

        ana_array(1, 4) = 3
        ana_array(2, 4) = 3
        ana_array(3, 4) = 1
        ana_array(4, 4) = 5
        ana_array(5, 4) = 6
        ana_array(6, 4) = 6
        ana_array(7, 4) = 4

        ana_array(1, 5) = 7
        ana_array(2, 5) = 6
        ana_array(3, 5) = 0
        ana_array(4, 5) = 8
        ana_array(5, 5) = 1
        ana_array(6, 5) = 8
        ana_array(7, 5) = 5

        ana_array(1, 6) = 1
        ana_array(2, 6) = 1
        ana_array(3, 6) = 3
        ana_array(4, 6) = 2
        ana_array(5, 6) = 7
        ana_array(6, 6) = 9
        ana_array(7, 6) = 6

        ana_array(1, 7) = 5
        ana_array(2, 7) = 5
        ana_array(3, 7) = 9
        ana_array(4, 7) = 4
        ana_array(5, 7) = 5
        ana_array(6, 7) = 2
        ana_array(7, 7) = 7

        ana_array(1, 8) = 8
        ana_array(2, 8) = 2
        ana_array(3, 8) = 6
        ana_array(4, 8) = 9
        ana_array(5, 8) = 9
        ana_array(6, 8) = 0
        ana_array(7, 8) = 8

        ana_array(1, 9) = 6
        ana_array(2, 9) = 0
        ana_array(3, 9) = 5
        ana_array(4, 9) = 3
        ana_array(5, 9) = 0
        ana_array(6, 9) = 5
        ana_array(7, 9) = 9

        ' chisu must start at zero because it accumulates the weighted sum, and its final value
        ' also decides whether minsyou runs.
        chisu = 0
        ' The trimmed key is copied into Label5 before any validation. Label5 therefore shows the
        ' typed key even when it is rejected, and minsyou later reads it from there.
        moto = RTrim(LTrim(TextBox1.Text))
        Label5.Text = moto
        ' Only a trimmed length of exactly six characters is checked. Any other length, including
        ' an empty box, goes to chuushi.
        Select Case (Len(moto))
            ' Each digit is multiplied by a fixed weight and the products are added. For "123456":
            ' 15·1 + 22·2 + 73·3 + 18·4 + 68·5 + 11·6 = 15+44+219+72+340+66 = 756, which is not a
            ' target, so that key is rejected.
            Case 6
                '通常のライセンスキー
                ari(1) = 15
                ari(2) = 22
                ari(3) = 73
                ari(4) = 18
                ari(5) = 68
                ari(6) = 11

                For ii = 1 To 6
                    ' Val of a single non-digit character returns 0, so letters count as zero.
                    ' They pass the length check and cannot throw here.
                    chisu = chisu + ari(ii) * Val(moto.Substring(ii - 1, 1))
                Next

                ' Only sums of 777, 888 or 876 are accepted, and 876 additionally triggers minsyou
                ' after the files are written.
                If chisu <> 777 And chisu <> 888 And chisu <> 876 Then
                    GoTo chuushi
                End If

                '暗号化
                ret_str = ""
                ' Each key digit d at position i is replaced by ana_array(i, d), giving six
                ' characters. Str adds a leading space for non-negative numbers, which
                ' RTrim(LTrim()) removes.
                For ii = 1 To 6
                    ' A non-digit character is read as Val = 0 and is encoded with column 0 of
                    ' that row.
                    ret_str = ret_str & RTrim(LTrim(Str(ana_array(ii, Val(moto.Substring(ii - 1, 1))))))
                Next
                ' Int(1000 * Rnd()) gives 0 to 999. Prefixing "000" and keeping the last three
                ' characters zero-pads it: 42 becomes "00042" and then "042", so ret_str is always
                ' nine characters long.
                moto = "000" & RTrim(LTrim(Str(Int(1000 * Rnd()))))
                moto = moto.Substring(Len(moto) - 3, 3)

                ret_str = ret_str & moto


                'ファイルがあればそこへ書込み、なければ作成，ダイレクトメッセージからコピー、なければインストールエラー
                ckdir = CurDir()
                strings = ckdir.Substring(0, 1) & ":\easymarksheet"

                ' Dir with the Directory attribute returns the folder name if it exists.
                ' CreateDirectory runs only when the name comes back different, for example as an
                ' empty string.
                If Dir(strings, FileAttribute.Directory) = "easymarksheet" Then
                Else
                    IO.Directory.CreateDirectory(strings)
                End If

                ' mark_sheet_data_9999.txt is created only if it is missing. An existing copy is
                ' never overwritten by this Sub.
                If Dir(strings & "\mark_sheet_data_9999.txt", FileAttribute.Normal) = "mark_sheet_data_9999.txt" Then
                Else
                    If Dir(dirs & "org_mark_sheet_data_0000.txt", FileAttribute.Normal) = "org_mark_sheet_data_0000.txt" Then
                    Else
                        ' Without the original data file the program cannot continue. It closes
                        ' all open file numbers, closes the dialog, and End stops the whole
                        ' application at once.
                        MsgBox("インストールのエラーです。続行できません")
                        FileClose()
                        Me.Close()
                        End
                    End If

                    ' Closing file numbers 1 and 2 first ensures that FileOpen does not fail
                    ' because a number is still in use from an earlier run.
                    FileClose(1)
                    FileOpen(1, dirs & "org_mark_sheet_data_0000.txt", OpenMode.Input)
                    FileClose(2)
                    FileOpen(2, strings & "\mark_sheet_data_9999.txt", OpenMode.Output)
                    ' Copies the original file into the new data file. Each Input call reads one
                    ' field, and Print writes it back followed by CRLF. The loop ends when EOF on
                    ' file 1 is reached, which also closes every open file.
                    Do

                        If EOF(1) Then
                            FileClose()
                            Exit Do
                        End If

                        ' Input reads comma-separated fields, so a source line containing commas
                        ' is written out as several lines.
                        Input(1, moto)
                        moto = moto & vbCrLf
                        Print(2, moto)
                    Loop

                End If

                ' The license file is written only while Form1 is in trial mode. If siyou is
                ' already False, the Select ends and the GoTo N1 after it closes the dialog
                ' without a success message or a rewrite.
                If Form1.siyou = True Then
                    FileClose(2)
                    ' OpenMode.Output truncates any existing mark_sheet_data_0000.txt, so every
                    ' successful registration replaces the whole file.
                    FileOpen(2, strings & "\mark_sheet_data_0000.txt", OpenMode.Output)

                    ' The fixed order below defines the file layout: a version line, a separator,
                    ' three explanation lines, a separator, the nine-character encoded key, a
                    ' separator, five "1" lines, five "0" lines, the (W) and (B) flags, the
                    ' character set, and the offset.
                    moto = "Easy! Mark Sheet. [Ver" & My.Application.Info.Version.ToString & "]" & vbCrLf
                    Print(2, moto)
                    moto = "-----------------------------------------------" & vbCrLf
                    Print(2, moto)
                    moto = "以下の数値は本ソフトウェアのライセンスキーを暗号化したものです。" & vbCrLf & "このファイルのこの場所に記述してある必要があります。" & vbCrLf
                    Print(2, moto)
                    moto = "このファイルの内容を書き換えるとライセンスは解除され、ふたたびライセンスキーを入力するまで試用版になります。" & vbCrLf
                    Print(2, moto)
                    moto = "ファイル破損などに備えてお知らせ済みのライセンスキーは別の場所に記録しておいてください。" & vbCrLf
                    Print(2, moto)
                    moto = "-----------------------------------------------" & vbCrLf
                    Print(2, moto)
                    ' The encoded key, not the typed key, is stored here. Label4 later shows the
                    ' same ret_str to the user as the inquiry number.
                    moto = ret_str & vbCrLf
                    Print(2, moto)
                    moto = "-----------------------------------------------" & vbCrLf
                    Print(2, moto)
                    moto = "1" & vbCrLf
                    Print(2, moto)
                    Print(2, moto)
                    Print(2, moto)
                    Print(2, moto)
                    Print(2, moto)
                    For ii = 0 To 4
                        Print(2, "0" & vbCrLf)
                    Next

                    Print(2, "(W)" & vbCrLf) 'フラグ(W)は白点反転 　(B)は黒点反転
                    Print(2, "(B)" & vbCrLf)

                    ' The character set written to the file has 36 characters: the digits 0 to 9
                    ' followed by the letters A to Z.
                    strings = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                    gyaku = 10
                    Print(2, strings & vbCrLf) 'ストリング
                    ' Str(10) produces " 10" with a leading space, so the file line holds " 10"
                    ' and a reader must trim it.
                    Print(2, Str(gyaku) & vbCrLf) '1文字のオフセット値

                    ' FileClose with no arguments closes all open file numbers, including file 2
                    ' just written.
                    FileClose()
                    ' Clearing the trial flag and hiding Form1's trial label makes the main form
                    ' switch to licensed mode immediately, without a restart.
                    Form1.siyou = False
                    Form1.Label14.Visible = False '試用であることを消す

                    ' chisu still holds the weighted sum from the validation step. Only the 876
                    ' target leads to minsyou.
                    If chisu = 876 Then
                        Call minsyou()
                    End If

                    MsgBox("認証されました。有難うございます。")
                    Label2.Text = ""
                    ' This repeats the assignment made a few lines above; the flag is already
                    ' False by this point.
                    Form1.siyou = False
                    ' Shows the encoded key with a note that it is needed when reissuing a license
                    ' key.
                    Label4.Text = "お問い合わせ番号：" & ret_str & vbCrLf & " (この番号はライセンスキー再発行時に必要です)"

                    ' Jumps past chuushi to the shared closing steps at N1.
                    GoTo N1
                End If

            Case Else
                ' Keys of any length other than six, including empty input, end here.
                GoTo chuushi

        End Select


        ' Reached only when siyou was already False. It skips the error message and closes the
        ' dialog as if registration had finished.
        GoTo N1

chuushi:
        ' After the error the Sub exits with the dialog still visible and Form1 still disabled, so
        ' the user can correct the key.
        MsgBox("正しいライセンスキーではありません。")

        Exit Sub

N1:
        ' The success path ends here: the dialog is restored to normal z-order, hidden, and Form1
        ' is re-enabled.
        Call ret_form1()

        Me.Visible = False
        Form1.Enabled = True

    End Sub


    ''' <summary>
    ''' Cancels without changing any files or flags, using the same closing steps as a successful
    ''' registration.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Call ret_form1()

        Me.Visible = False
        Form1.Enabled = True

    End Sub

    ''' <summary>
    ''' Hides the dialog and re-enables Form1 whenever the form is closing, so closing the window
    ''' does not leave Form1 disabled. The close is not cancelled.
    ''' </summary>
    Private Sub Dialog2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Call ret_form1()

        Me.Visible = False
        Form1.Enabled = True


    End Sub

    ''' <summary>
    ''' Puts the input focus in the key box when the dialog loads.
    ''' </summary>
    Private Sub Dialog2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.TextBox1.Focus()
    End Sub


End Class
