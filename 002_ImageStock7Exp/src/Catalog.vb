' Fingerprints one image file for a catalog. IMGLOAD loads the file, may rotate or mirror it, and
' draws scaled copies into several picture boxes. From those copies it derives a checksum of a
' 32×32 copy, a list of the ten commonest colors at 4 bits per channel, a 24-bit dominant color
' code and a 64-hex-digit mask showing where that color lies in a 16×16 copy. CTBL is the
' histogram for each counting pass and is cleared by CTBL_CLR before each one; PATJ is filled by
' PATJ_INIT at form load and sets the order in which the mask is read. Button1 sets INPF, which
' IMGLOAD reports in its return value, and the IMGSAVE functions write the scaled copies to files
' named from the text boxes.
Option Strict Off
Option Explicit On

Public Class Catalog
    ''' <summary>
    ''' Button1 sets this to 1, and in this class only Catalog_Load sets it back to 0; IMGLOAD
    ''' returns 2 while it is 1.
    ''' </summary>
    Public INPF As Integer

    ''' <summary>
    ''' Pixel size of the loaded image, used to choose the scale of the 256 and 64 copies.
    ''' </summary>
    Public PICX As Integer
    Public PICY As Integer
    ''' <summary>
    ''' Counts of colors quantized to 4 bits per channel, indexed by red, green and blue; every pass
    ''' here uses only indices 0 to 15.
    ''' </summary>
    Dim CTBL(17, 17, 17) As Long
    ''' <summary>
    ''' Source pixels per pixel of the 256-pixel copy (Z) and of the 64-pixel copy (Z2).
    ''' </summary>
    Dim Z, Z2 As Double
    Dim ZX, ZY As Integer
    Dim ZX2, ZY2 As Integer
    ''' <summary>
    ''' COLCODE holds ten 4-character entries, each "0" followed by the red, green and blue hex
    ''' digits of a common quantized color; CPAT holds the 64 hex digits of the spiral mask.
    ''' </summary>
    Public COLCODE, CPAT, WCPAT As String
    ''' <summary>
    ''' CRC is the sum of the per-pixel codes of the 32×32 copy, and WCRC holds the current pixel's
    ''' code.
    ''' </summary>
    Public CRC, WCRC As Long
    ''' <summary>
    ''' RGB value of the most frequent exact color inside the dominant quantized bin, parsed from
    ''' six hex digits.
    ''' </summary>
    Public CODE As Long
    Public FNAME, FDIR As String
    ''' <summary>
    ''' PAT(x, y) is 1 where a pixel of the 16×16 copy falls in the dominant bin; PATJ(i, 0) and
    ''' PATJ(i, 1) give the x and y of the i-th cell read into the mask.
    ''' </summary>
    Public PAT(16, 16) As Integer
    Public PATJ(256, 2) As Integer
    ''' <summary>
    ''' Clears the shared busy flag that Catalog_Load sets, so the flag marks a loaded form.
    ''' </summary>
    Private Sub Catalog_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        IS標準Module1.CATBUSY = 0
    End Sub

    ''' <summary>
    ''' PATJ must be filled before IMGLOAD builds its mask, so it is filled here; INPF is also reset
    ''' so no earlier click carries over.
    ''' </summary>
    Private Sub Catalog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 66
        Me.Height = 90
        TX1.Text = ""
        TX2.Text = ""
        TX3.Text = ""
        INPF = 0
        PATJ_INIT()
        IS標準Module1.CATBUSY = 1

    End Sub

    ''' <summary>
    ''' Lays out a square spiral of 256 cells that starts at (8,8), winds outward ring by ring and
    ''' ends at (1,16). Entries 0 to 8 are (8,8),(9,8),(9,9),(8,9),(7,9),(7,8),(7,7),(8,7),(9,7),
    ''' the 3×3 block around the start. Every coordinate lies from 1 to 16, so the mask read never
    ''' uses index 0.
    ''' </summary>
    Public Sub PATJ_INIT()
        PATJ(0, 0) = 8 : PATJ(0, 1) = 8 : PATJ(1, 0) = 9 : PATJ(1, 1) = 8 : PATJ(2, 0) = 9 : PATJ(2, 1) = 9 : PATJ(3, 0) = 8 : PATJ(3, 1) = 9 : PATJ(4, 0) = 7 : PATJ(4, 1) = 9 : PATJ(5, 0) = 7 : PATJ(5, 1) = 8 : PATJ(6, 0) = 7 : PATJ(6, 1) = 7
        PATJ(7, 0) = 8 : PATJ(7, 1) = 7 : PATJ(8, 0) = 9 : PATJ(8, 1) = 7 : PATJ(9, 0) = 10 : PATJ(9, 1) = 7 : PATJ(10, 0) = 10 : PATJ(10, 1) = 8 : PATJ(11, 0) = 10 : PATJ(11, 1) = 9 : PATJ(12, 0) = 10 : PATJ(12, 1) = 10 : PATJ(13, 0) = 9 : PATJ(13, 1) = 10
        PATJ(14, 0) = 8 : PATJ(14, 1) = 10 : PATJ(15, 0) = 7 : PATJ(15, 1) = 10 : PATJ(16, 0) = 6 : PATJ(16, 1) = 10 : PATJ(17, 0) = 6 : PATJ(17, 1) = 9 : PATJ(18, 0) = 6 : PATJ(18, 1) = 8 : PATJ(19, 0) = 6 : PATJ(19, 1) = 7 : PATJ(20, 0) = 6 : PATJ(20, 1) = 6
        PATJ(21, 0) = 7 : PATJ(21, 1) = 6 : PATJ(22, 0) = 8 : PATJ(22, 1) = 6 : PATJ(23, 0) = 9 : PATJ(23, 1) = 6 : PATJ(24, 0) = 10 : PATJ(24, 1) = 6 : PATJ(25, 0) = 11 : PATJ(25, 1) = 6 : PATJ(26, 0) = 11 : PATJ(26, 1) = 7 : PATJ(27, 0) = 11 : PATJ(27, 1) = 8
        PATJ(28, 0) = 11 : PATJ(28, 1) = 9 : PATJ(29, 0) = 11 : PATJ(29, 1) = 10 : PATJ(30, 0) = 11 : PATJ(30, 1) = 11 : PATJ(31, 0) = 10 : PATJ(31, 1) = 11 : PATJ(32, 0) = 9 : PATJ(32, 1) = 11 : PATJ(33, 0) = 8 : PATJ(33, 1) = 11 : PATJ(34, 0) = 7 : PATJ(34, 1) = 11 : PATJ(35, 0) = 6 : PATJ(35, 1) = 11
        PATJ(36, 0) = 5 : PATJ(36, 1) = 11 : PATJ(37, 0) = 5 : PATJ(37, 1) = 10 : PATJ(38, 0) = 5 : PATJ(38, 1) = 9 : PATJ(39, 0) = 5 : PATJ(39, 1) = 8 : PATJ(40, 0) = 5 : PATJ(40, 1) = 7 : PATJ(41, 0) = 5 : PATJ(41, 1) = 6 : PATJ(42, 0) = 5 : PATJ(42, 1) = 5 : PATJ(43, 0) = 6 : PATJ(43, 1) = 5
        PATJ(44, 0) = 7 : PATJ(44, 1) = 5 : PATJ(45, 0) = 8 : PATJ(45, 1) = 5 : PATJ(46, 0) = 9 : PATJ(46, 1) = 5 : PATJ(47, 0) = 10 : PATJ(47, 1) = 5 : PATJ(48, 0) = 11 : PATJ(48, 1) = 5 : PATJ(49, 0) = 12 : PATJ(49, 1) = 5 : PATJ(50, 0) = 12 : PATJ(50, 1) = 6
        PATJ(51, 0) = 12 : PATJ(51, 1) = 7 : PATJ(52, 0) = 12 : PATJ(52, 1) = 8 : PATJ(53, 0) = 12 : PATJ(53, 1) = 9 : PATJ(54, 0) = 12 : PATJ(54, 1) = 10 : PATJ(55, 0) = 12 : PATJ(55, 1) = 11 : PATJ(56, 0) = 12 : PATJ(56, 1) = 12 : PATJ(57, 0) = 11 : PATJ(57, 1) = 12
        PATJ(58, 0) = 10 : PATJ(58, 1) = 12 : PATJ(59, 0) = 9 : PATJ(59, 1) = 12 : PATJ(60, 0) = 8 : PATJ(60, 1) = 12 : PATJ(61, 0) = 7 : PATJ(61, 1) = 12 : PATJ(62, 0) = 6 : PATJ(62, 1) = 12 : PATJ(63, 0) = 5 : PATJ(63, 1) = 12 : PATJ(64, 0) = 4 : PATJ(64, 1) = 12
        PATJ(65, 0) = 4 : PATJ(65, 1) = 11 : PATJ(66, 0) = 4 : PATJ(66, 1) = 10 : PATJ(67, 0) = 4 : PATJ(67, 1) = 9 : PATJ(68, 0) = 4 : PATJ(68, 1) = 8 : PATJ(69, 0) = 4 : PATJ(69, 1) = 7 : PATJ(70, 0) = 4 : PATJ(70, 1) = 6 : PATJ(71, 0) = 4 : PATJ(71, 1) = 5
        PATJ(72, 0) = 4 : PATJ(72, 1) = 4 : PATJ(73, 0) = 5 : PATJ(73, 1) = 4 : PATJ(74, 0) = 6 : PATJ(74, 1) = 4 : PATJ(75, 0) = 7 : PATJ(75, 1) = 4 : PATJ(76, 0) = 8 : PATJ(76, 1) = 4 : PATJ(77, 0) = 9 : PATJ(77, 1) = 4 : PATJ(78, 0) = 10 : PATJ(78, 1) = 4
        PATJ(79, 0) = 11 : PATJ(79, 1) = 4 : PATJ(80, 0) = 12 : PATJ(80, 1) = 4 : PATJ(81, 0) = 13 : PATJ(81, 1) = 4 : PATJ(82, 0) = 13 : PATJ(82, 1) = 5 : PATJ(83, 0) = 13 : PATJ(83, 1) = 6 : PATJ(84, 0) = 13 : PATJ(84, 1) = 7 : PATJ(85, 0) = 13 : PATJ(85, 1) = 8
        PATJ(86, 0) = 13 : PATJ(86, 1) = 9 : PATJ(87, 0) = 13 : PATJ(87, 1) = 10 : PATJ(88, 0) = 13 : PATJ(88, 1) = 11 : PATJ(89, 0) = 13 : PATJ(89, 1) = 12 : PATJ(90, 0) = 13 : PATJ(90, 1) = 13 : PATJ(91, 0) = 12 : PATJ(91, 1) = 13 : PATJ(92, 0) = 11 : PATJ(92, 1) = 13
        PATJ(93, 0) = 10 : PATJ(93, 1) = 13 : PATJ(94, 0) = 9 : PATJ(94, 1) = 13 : PATJ(95, 0) = 8 : PATJ(95, 1) = 13 : PATJ(96, 0) = 7 : PATJ(96, 1) = 13 : PATJ(97, 0) = 6 : PATJ(97, 1) = 13 : PATJ(98, 0) = 5 : PATJ(98, 1) = 13 : PATJ(99, 0) = 4 : PATJ(99, 1) = 13
        PATJ(100, 0) = 3 : PATJ(100, 1) = 13 : PATJ(101, 0) = 3 : PATJ(101, 1) = 12 : PATJ(102, 0) = 3 : PATJ(102, 1) = 11 : PATJ(103, 0) = 3 : PATJ(103, 1) = 10 : PATJ(104, 0) = 3 : PATJ(104, 1) = 9 : PATJ(105, 0) = 3 : PATJ(105, 1) = 8 : PATJ(106, 0) = 3 : PATJ(106, 1) = 7
        PATJ(107, 0) = 3 : PATJ(107, 1) = 6 : PATJ(108, 0) = 3 : PATJ(108, 1) = 5 : PATJ(109, 0) = 3 : PATJ(109, 1) = 4 : PATJ(110, 0) = 3 : PATJ(110, 1) = 3 : PATJ(111, 0) = 4 : PATJ(111, 1) = 3 : PATJ(112, 0) = 5 : PATJ(112, 1) = 3 : PATJ(113, 0) = 6 : PATJ(113, 1) = 3
        PATJ(114, 0) = 7 : PATJ(114, 1) = 3 : PATJ(115, 0) = 8 : PATJ(115, 1) = 3 : PATJ(116, 0) = 9 : PATJ(116, 1) = 3 : PATJ(117, 0) = 10 : PATJ(117, 1) = 3 : PATJ(118, 0) = 11 : PATJ(118, 1) = 3 : PATJ(119, 0) = 12 : PATJ(119, 1) = 3 : PATJ(120, 0) = 13 : PATJ(120, 1) = 3
        PATJ(121, 0) = 14 : PATJ(121, 1) = 3 : PATJ(122, 0) = 14 : PATJ(122, 1) = 4 : PATJ(123, 0) = 14 : PATJ(123, 1) = 5 : PATJ(124, 0) = 14 : PATJ(124, 1) = 6 : PATJ(125, 0) = 14 : PATJ(125, 1) = 7 : PATJ(126, 0) = 14 : PATJ(126, 1) = 8 : PATJ(127, 0) = 14 : PATJ(127, 1) = 9
        PATJ(128, 0) = 14 : PATJ(128, 1) = 10 : PATJ(129, 0) = 14 : PATJ(129, 1) = 11 : PATJ(130, 0) = 14 : PATJ(130, 1) = 12 : PATJ(131, 0) = 14 : PATJ(131, 1) = 13 : PATJ(132, 0) = 14 : PATJ(132, 1) = 14 : PATJ(133, 0) = 13 : PATJ(133, 1) = 14 : PATJ(134, 0) = 12 : PATJ(134, 1) = 14 : PATJ(135, 0) = 11 : PATJ(135, 1) = 14
        PATJ(136, 0) = 10 : PATJ(136, 1) = 14 : PATJ(137, 0) = 9 : PATJ(137, 1) = 14 : PATJ(138, 0) = 8 : PATJ(138, 1) = 14 : PATJ(139, 0) = 7 : PATJ(139, 1) = 14 : PATJ(140, 0) = 6 : PATJ(140, 1) = 14 : PATJ(141, 0) = 5 : PATJ(141, 1) = 14 : PATJ(142, 0) = 4 : PATJ(142, 1) = 14 : PATJ(143, 0) = 3 : PATJ(143, 1) = 14 : PATJ(144, 0) = 2 : PATJ(144, 1) = 14
        PATJ(145, 0) = 2 : PATJ(145, 1) = 13 : PATJ(146, 0) = 2 : PATJ(146, 1) = 12 : PATJ(147, 0) = 2 : PATJ(147, 1) = 11 : PATJ(148, 0) = 2 : PATJ(148, 1) = 10 : PATJ(149, 0) = 2 : PATJ(149, 1) = 9 : PATJ(150, 0) = 2 : PATJ(150, 1) = 8 : PATJ(151, 0) = 2 : PATJ(151, 1) = 7 : PATJ(152, 0) = 2 : PATJ(152, 1) = 6 : PATJ(153, 0) = 2 : PATJ(153, 1) = 5
        PATJ(154, 0) = 2 : PATJ(154, 1) = 4 : PATJ(155, 0) = 2 : PATJ(155, 1) = 3 : PATJ(156, 0) = 2 : PATJ(156, 1) = 2 : PATJ(157, 0) = 3 : PATJ(157, 1) = 2 : PATJ(158, 0) = 4 : PATJ(158, 1) = 2 : PATJ(159, 0) = 5 : PATJ(159, 1) = 2 : PATJ(160, 0) = 6 : PATJ(160, 1) = 2
        PATJ(161, 0) = 7 : PATJ(161, 1) = 2 : PATJ(162, 0) = 8 : PATJ(162, 1) = 2 : PATJ(163, 0) = 9 : PATJ(163, 1) = 2 : PATJ(164, 0) = 10 : PATJ(164, 1) = 2 : PATJ(165, 0) = 11 : PATJ(165, 1) = 2 : PATJ(166, 0) = 12 : PATJ(166, 1) = 2 : PATJ(167, 0) = 13 : PATJ(167, 1) = 2
        PATJ(168, 0) = 14 : PATJ(168, 1) = 2 : PATJ(169, 0) = 15 : PATJ(169, 1) = 2 : PATJ(170, 0) = 15 : PATJ(170, 1) = 3 : PATJ(171, 0) = 15 : PATJ(171, 1) = 4 : PATJ(172, 0) = 15 : PATJ(172, 1) = 5 : PATJ(173, 0) = 15 : PATJ(173, 1) = 6 : PATJ(174, 0) = 15 : PATJ(174, 1) = 7
        PATJ(175, 0) = 15 : PATJ(175, 1) = 8 : PATJ(176, 0) = 15 : PATJ(176, 1) = 9 : PATJ(177, 0) = 15 : PATJ(177, 1) = 10 : PATJ(178, 0) = 15 : PATJ(178, 1) = 11 : PATJ(179, 0) = 15 : PATJ(179, 1) = 12 : PATJ(180, 0) = 15 : PATJ(180, 1) = 13 : PATJ(181, 0) = 15 : PATJ(181, 1) = 14
        PATJ(182, 0) = 15 : PATJ(182, 1) = 15 : PATJ(183, 0) = 14 : PATJ(183, 1) = 15 : PATJ(184, 0) = 13 : PATJ(184, 1) = 15 : PATJ(185, 0) = 12 : PATJ(185, 1) = 15 : PATJ(186, 0) = 11 : PATJ(186, 1) = 15 : PATJ(187, 0) = 10 : PATJ(187, 1) = 15 : PATJ(188, 0) = 9 : PATJ(188, 1) = 15
        PATJ(189, 0) = 8 : PATJ(189, 1) = 15 : PATJ(190, 0) = 7 : PATJ(190, 1) = 15 : PATJ(191, 0) = 6 : PATJ(191, 1) = 15 : PATJ(192, 0) = 5 : PATJ(192, 1) = 15 : PATJ(193, 0) = 4 : PATJ(193, 1) = 15 : PATJ(194, 0) = 3 : PATJ(194, 1) = 15 : PATJ(195, 0) = 2 : PATJ(195, 1) = 15 : PATJ(196, 0) = 1 : PATJ(196, 1) = 15
        PATJ(197, 0) = 1 : PATJ(197, 1) = 14 : PATJ(198, 0) = 1 : PATJ(198, 1) = 13 : PATJ(199, 0) = 1 : PATJ(199, 1) = 12 : PATJ(200, 0) = 1 : PATJ(200, 1) = 11 : PATJ(201, 0) = 1 : PATJ(201, 1) = 10 : PATJ(202, 0) = 1 : PATJ(202, 1) = 9 : PATJ(203, 0) = 1 : PATJ(203, 1) = 8 : PATJ(204, 0) = 1 : PATJ(204, 1) = 7 : PATJ(205, 0) = 1 : PATJ(205, 1) = 6 : PATJ(206, 0) = 1 : PATJ(206, 1) = 5
        PATJ(207, 0) = 1 : PATJ(207, 1) = 4 : PATJ(208, 0) = 1 : PATJ(208, 1) = 3 : PATJ(209, 0) = 1 : PATJ(209, 1) = 2 : PATJ(210, 0) = 1 : PATJ(210, 1) = 1 : PATJ(211, 0) = 2 : PATJ(211, 1) = 1 : PATJ(212, 0) = 3 : PATJ(212, 1) = 1 : PATJ(213, 0) = 4 : PATJ(213, 1) = 1
        PATJ(214, 0) = 5 : PATJ(214, 1) = 1 : PATJ(215, 0) = 6 : PATJ(215, 1) = 1 : PATJ(216, 0) = 7 : PATJ(216, 1) = 1 : PATJ(217, 0) = 8 : PATJ(217, 1) = 1 : PATJ(218, 0) = 9 : PATJ(218, 1) = 1 : PATJ(219, 0) = 10 : PATJ(219, 1) = 1 : PATJ(220, 0) = 11 : PATJ(220, 1) = 1 : PATJ(221, 0) = 12 : PATJ(221, 1) = 1
        PATJ(222, 0) = 13 : PATJ(222, 1) = 1 : PATJ(223, 0) = 14 : PATJ(223, 1) = 1 : PATJ(224, 0) = 15 : PATJ(224, 1) = 1 : PATJ(225, 0) = 16 : PATJ(225, 1) = 1 : PATJ(226, 0) = 16 : PATJ(226, 1) = 2 : PATJ(227, 0) = 16 : PATJ(227, 1) = 3 : PATJ(228, 0) = 16 : PATJ(228, 1) = 4
        PATJ(229, 0) = 16 : PATJ(229, 1) = 5 : PATJ(230, 0) = 16 : PATJ(230, 1) = 6 : PATJ(231, 0) = 16 : PATJ(231, 1) = 7 : PATJ(232, 0) = 16 : PATJ(232, 1) = 8 : PATJ(233, 0) = 16 : PATJ(233, 1) = 9 : PATJ(234, 0) = 16 : PATJ(234, 1) = 10 : PATJ(235, 0) = 16 : PATJ(235, 1) = 11
        PATJ(236, 0) = 16 : PATJ(236, 1) = 12 : PATJ(237, 0) = 16 : PATJ(237, 1) = 13 : PATJ(238, 0) = 16 : PATJ(238, 1) = 14 : PATJ(239, 0) = 16 : PATJ(239, 1) = 15 : PATJ(240, 0) = 16 : PATJ(240, 1) = 16 : PATJ(241, 0) = 15 : PATJ(241, 1) = 16 : PATJ(242, 0) = 14 : PATJ(242, 1) = 16
        PATJ(243, 0) = 13 : PATJ(243, 1) = 16 : PATJ(244, 0) = 12 : PATJ(244, 1) = 16 : PATJ(245, 0) = 11 : PATJ(245, 1) = 16 : PATJ(246, 0) = 10 : PATJ(246, 1) = 16 : PATJ(247, 0) = 9 : PATJ(247, 1) = 16 : PATJ(248, 0) = 8 : PATJ(248, 1) = 16 : PATJ(249, 0) = 7 : PATJ(249, 1) = 16
        PATJ(250, 0) = 6 : PATJ(250, 1) = 16 : PATJ(251, 0) = 5 : PATJ(251, 1) = 16 : PATJ(252, 0) = 4 : PATJ(252, 1) = 16 : PATJ(253, 0) = 3 : PATJ(253, 1) = 16 : PATJ(254, 0) = 2 : PATJ(254, 1) = 16 : PATJ(255, 0) = 1 : PATJ(255, 1) = 16


    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        INPF = 1
    End Sub

    ''' <summary>
    ''' Setting the flag on MouseDown as well as Click means a press is recorded right away,
    ''' including while the DoEvents calls inside IMGLOAD let events run.
    ''' </summary>
    Private Sub Button1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseDown
        INPF = 1
    End Sub
    ''' <summary>
    ''' CA is a full path; F selects orientation (1 rotates 90°, 2 rotates 270°, 3 mirrors
    ''' horizontally, 4 applies Rotate180FlipX, any other value leaves the image as is). Returns 0
    ''' on any error, 1 on success and 2 if INPF is 1 at the end. Fields assigned before an error
    ''' keep their new values.
    ''' </summary>
    Public Function IMGLOAD(ByVal CA As String, ByVal F As Integer) As Integer

        ' Any runtime error in the steps below jumps to L0, which returns 0.
        On Error GoTo L0
        Dim R0, G0, B0 As Integer
        Dim MPX1, MPY1, MPZ1 As Integer
        Dim II As Integer
        Dim C1, C2 As Color
        Dim RR As Integer
        Dim CS As Long
        Dim Gr1, Gr2, Gr3, Gr6 As Graphics
        Dim R8, G8, B8 As Integer
        Dim img33, img33B, img33C As System.Drawing.Bitmap

        Dim LL, J As Integer
        Dim ZZX As Long
        Dim SCRAT, SGRAT, SBRAT As Integer
        Dim ITEM As String
        Dim RectDestination1, RectSource1 As Rectangle
        Dim RectDestination2 As Rectangle
        Dim RectDestination3 As Rectangle
        Dim RectDestination5 As Rectangle
        Dim img35 As System.Drawing.Bitmap


        Dim CN0 As Integer = 0
        Dim CN1 As Integer = 1

        Dim X As Integer
        ' CN0 ends as the position of the last backslash. For "C:\img\a.jpg", CN0 is 7, so FNAME
        ' is "a.jpg" and FDIR is "C:\img". With no backslash, CN0 stays 0, Left gets length -1 and
        ' raises an error, and IMGLOAD returns 0.
        For X = CN1 To Len(CA) Step 1
            If (Mid(CA, X, 1) = "\") Then
                CN0 = X
            End If
        Next X

        FNAME = Microsoft.VisualBasic.Right(CA, Len(CA) - CN0)
        FDIR = Microsoft.VisualBasic.Left(CA, CN0 - 1)

        IMGLOAD = 0
        ' Backslashes become the platform separator, so Windows-style paths also resolve where the
        ' separator differs.
        PIC0.Image = Image.FromFile(Replace(CA, "\", IO.Path.DirectorySeparatorChar))
        PICX = PIC0.Image.Width
        PICY = PIC0.Image.Height

        Select Case F
            Case 1
                Dim img21 As New Bitmap(PICX, PICY)
                ' img21 now refers to PIC0.Image itself, so RotateFlip turns the displayed picture
                ' in place and every later draw uses the turned image.
                img21 = PIC0.Image
                img21.RotateFlip(RotateFlipType.Rotate90FlipNone)
                PICY = PIC0.Width
                PICX = PIC0.Height
            Case 2
                Dim img22 As New Bitmap(PICX, PICY)
                img22 = PIC0.Image
                img22.RotateFlip(RotateFlipType.Rotate270FlipNone)
                PICY = PIC0.Width
                PICX = PIC0.Height
            Case 3
                Dim img23 As New Bitmap(PICX, PICY)
                img23 = PIC0.Image
                img23.RotateFlip(RotateFlipType.RotateNoneFlipX)
            Case 4
                Dim img24 As New Bitmap(PICX, PICY)
                img24 = PIC0.Image
                img24.RotateFlip(RotateFlipType.Rotate180FlipX)

        End Select


        ' The longer side is scaled to 256 and the other side keeps the aspect ratio. For a
        ' 1024×768 image, Z=4, ZX=256 and ZY=192. Under Option Strict Off the Double quotient is
        ' rounded into the Integer.
        If PICX > PICY Then Z = PICX / 256 : ZX = 256 : ZY = PICY / Z Else Z = PICY / 256 : ZY = 256 : ZX = PICX / Z
        PIC1.Width = ZX
        PIC1.Height = ZY
        PIC1.Image = New Bitmap(ZX, ZY)
        Gr1 = Graphics.FromImage(PIC1.Image)
        RectDestination1 = New Rectangle(0, 0, ZX, ZY) ' 出力先の矩形を指定する
        ' The whole source image is the source rectangle for all four scaled copies.
        RectSource1 = New Rectangle(0, 0, PIC0.Image.Width, PIC0.Image.Height) ' 出力元の矩形を指定する
        Gr1.DrawImage(PIC0.Image, RectDestination1, RectSource1, GraphicsUnit.Pixel)
        Gr1.Dispose()
        ' Same scaling to 64 pixels; 1024×768 gives Z2=16 and a 64×48 copy.
        If PICX > PICY Then Z2 = PICX / 64 : ZX2 = 64 : ZY2 = PICY / Z2 Else Z2 = PICY / 64 : ZY2 = 64 : ZX2 = PICX / Z2
        PIC2.Width = ZX2
        PIC2.Height = ZY2
        ' Centers PIC2 in a 64-pixel square with a 1-pixel offset; for 64×48 the location is (1,
        ' 9).
        PIC2.Location = New Point(Int((64 - ZX2) / 2) + 1, Int((64 - ZY2) / 2) + 1)


        PIC2.Image = New Bitmap(ZX2, ZY2)
        Gr2 = Graphics.FromImage(PIC2.Image)
        RectDestination2 = New Rectangle(0, 0, ZX2, ZY2) ' 出力先の矩形を指定する
        Gr2.DrawImage(PIC0.Image, RectDestination2, RectSource1, GraphicsUnit.Pixel)
        Gr2.Dispose()

        ' This 32×32 copy is stretched without keeping the aspect ratio and feeds the checksum.
        PIC3.Image = New Bitmap(32, 32)
        Gr3 = Graphics.FromImage(PIC3.Image)
        RectDestination3 = New Rectangle(0, 0, 32, 32) ' 出力先の矩形を指定する
        Gr3.DrawImage(PIC0.Image, RectDestination3, RectSource1, GraphicsUnit.Pixel)
        Gr3.Dispose()

        PIC5.Image = New Bitmap(16, 16)
        Gr6 = Graphics.FromImage(PIC5.Image)
        ' The destination is 15×15 inside a 16×16 bitmap, so column 15 and row 15 are not drawn.
        ' They keep the bitmap's initial pixels and still take part in the mask pass.
        RectDestination5 = New Rectangle(0, 0, 15, 15) ' 出力先の矩形を指定する
        Gr6.DrawImage(PIC0.Image, RectDestination5, RectSource1, GraphicsUnit.Pixel)
        Gr6.Dispose()


        img33 = Me.PIC3.Image
        img33C = New Bitmap(32, 32)
        CRC = 0
        ' Each channel is reduced to 0..15 by flooring value/16, so R=200 gives 12. img33C gets
        ' the quantized color (12×16=192) and becomes the preview in PIC4.
        For J = 0 To 31 Step 1
            For LL = 0 To 31 Step 1
                C1 = img33.GetPixel(LL, J)
                SCRAT = Int(C1.R / 16)
                SGRAT = Int(C1.G / 16)
                SBRAT = Int(C1.B / 16)
                C2 = Color.FromArgb(255, SCRAT * 16, SGRAT * 16, SBRAT * 16)
                img33C.SetPixel(LL, J, C2)
                R0 = 0 : G0 = 0
                ' In a single-line If the second If belongs to the Then part. G0=4 marks red above
                ' 0, B0=2 marks green above 0, RR=1 marks blue above 0, and R0=8 marks any channel
                ' above 7. A pixel quantized to (12,3,0) gives 8+4+2+0=14.
                If SCRAT > 0 Then G0 = 4 : If SCRAT > 7 Then R0 = 8
                B0 = 0
                If SGRAT > 0 Then B0 = 2 : If SGRAT > 7 Then R0 = 8
                RR = 0
                If SBRAT > 0 Then RR = 1 : If SBRAT > 7 Then R0 = 8
                WCRC = R0 + G0 + B0 + RR
                ' The sum is at most 1024×15=15360, so the 28-bit mask leaves one image's total
                ' unchanged.
                CRC = CRC + WCRC
                CRC = CRC And 268435455

                ' DoEvents keeps the form responsive and lets Button1 events run while the loop
                ' works.
                System.Windows.Forms.Application.DoEvents()
            Next LL
        Next J

        PIC4.Image = img33C
        PIC4.Refresh()

        ' The first histogram covers the 64-pixel copy, whose size depends on the aspect ratio, so
        ' the loop bounds come from the bitmap.
        CTBL_CLR()
        img33B = Me.PIC2.Image
        For J = 0 To img33B.Height - 1 Step 1
            For LL = 0 To img33B.Width - 1 Step 1
                System.Windows.Forms.Application.DoEvents()
                C1 = img33B.GetPixel(LL, J)
                SCRAT = Int(C1.R / 16)
                SGRAT = Int(C1.G / 16)
                SBRAT = Int(C1.B / 16)
                CTBL(SCRAT, SGRAT, SBRAT) = CTBL(SCRAT, SGRAT, SBRAT) + 1
            Next LL
        Next J

        ' NUM(i,0) holds a count and NUM(i,1..3) the quantized R, G and B; slots 0 to 9 are kept
        ' in descending count order.
        Dim NUM(10, 4) As Integer
        Dim NN As Integer

        For II = 0 To 9
            For NN = 0 To 3
                NUM(II, NN) = 0
            Next NN
        Next II
        ' Every non-empty bin, scanned in R, G, B order, goes into the first slot with a smaller
        ' count, and lower slots shift down one, dropping slot 9. Because the test is strict, a
        ' bin scanned earlier ranks higher when counts are equal. Unfilled slots keep count 0 and
        ' color (0,0,0).
        For R8 = 0 To 15
            For G8 = 0 To 15
                For B8 = 0 To 15
                    If CTBL(R8, G8, B8) > 0 Then
                        For II = 0 To 9
                            If NUM(II, 0) < CTBL(R8, G8, B8) Then
                                ' For II=7 this copies slot 8 to 9, then slot 7 to 8. For II=9 the
                                ' range 0 to -1 is empty, so slot 9 is simply overwritten.
                                For NN = 0 To 8 - II
                                    NUM(9 - NN, 0) = NUM(9 - NN - 1, 0)
                                    NUM(9 - NN, 1) = NUM(9 - NN - 1, 1)
                                    NUM(9 - NN, 2) = NUM(9 - NN - 1, 2)
                                    NUM(9 - NN, 3) = NUM(9 - NN - 1, 3)
                                Next NN
                                NUM(II, 0) = CTBL(R8, G8, B8)
                                NUM(II, 1) = R8
                                NUM(II, 2) = G8
                                NUM(II, 3) = B8
                                Exit For
                            End If
                            System.Windows.Forms.Application.DoEvents()
                        Next II
                    End If
                Next B8
            Next G8
        Next R8

        ' Forty characters in all; bin (12,3,0) gives "0C30", and unfilled slots give "0000".
        COLCODE = ""
        For II = 0 To 9
            COLCODE = COLCODE & "0" & HEXA(NUM(II, 1)) & HEXA(NUM(II, 2)) & HEXA(NUM(II, 3))
        Next II

        ' The top-ranked quantized bin becomes the dominant color for the rest of the method.
        MPX1 = NUM(0, 1)
        MPY1 = NUM(0, 2)
        MPZ1 = NUM(0, 3)

        ' The second pass counts only pixels inside the dominant bin, indexed by the low 4 bits of
        ' each channel, so CTBL now separates exact colors within that bin; R=197 in bin 12 goes
        ' to index 5.
        CTBL_CLR()
        For J = 0 To img33B.Height - 1 Step 1
            For LL = 0 To img33B.Width - 1 Step 1
                System.Windows.Forms.Application.DoEvents()
                C1 = img33B.GetPixel(LL, J)
                SCRAT = Int(C1.R / 16)
                SGRAT = Int(C1.G / 16)
                SBRAT = Int(C1.B / 16)
                If SCRAT = MPX1 And SGRAT = MPY1 And SBRAT = MPZ1 Then
                    CTBL(C1.R - MPX1 * 16, C1.G - MPY1 * 16, C1.B - MPZ1 * 16) = CTBL(C1.R - MPX1 * 16, C1.G - MPY1 * 16, C1.B - MPZ1 * 16) + 1
                End If
            Next LL
        Next J

        CODE = 0

        For II = 0 To 9
            For NN = 0 To 3
                NUM(II, NN) = 0
            Next NN
        Next II
        ' Same ranking as the first pass; only the top slot is used afterwards.
        For R8 = 0 To 15
            For G8 = 0 To 15
                For B8 = 0 To 15
                    If CTBL(R8, G8, B8) > 0 Then
                        For II = 0 To 9
                            If NUM(II, 0) < CTBL(R8, G8, B8) Then
                                For NN = 0 To 8 - II
                                    NUM(9 - NN, 0) = NUM(9 - NN - 1, 0)
                                    NUM(9 - NN, 1) = NUM(9 - NN - 1, 1)
                                    NUM(9 - NN, 2) = NUM(9 - NN - 1, 2)
                                    NUM(9 - NN, 3) = NUM(9 - NN - 1, 3)
                                Next NN
                                NUM(II, 0) = CTBL(R8, G8, B8)
                                NUM(II, 1) = R8
                                NUM(II, 2) = G8
                                NUM(II, 3) = B8
                                Exit For
                            End If
                            System.Windows.Forms.Application.DoEvents()
                        Next II
                    End If
                Next B8
            Next G8
        Next R8


        ' Rebuilds each full 8-bit channel as bin×16 plus the low nibble, so 12×16+5=197 becomes
        ' "C5"; ITEM is six hex digits in R, G, B order.
        ITEM = Microsoft.VisualBasic.Right("00" & Hex(MPX1 * 16 + NUM(0, 1)), 2) & Microsoft.VisualBasic.Right("00" & Hex(MPY1 * 16 + NUM(0, 2)), 2) & Microsoft.VisualBasic.Right("00" & Hex(MPZ1 * 16 + NUM(0, 3)), 2)

        CODE = Val("&H" & ITEM)

        img35 = Me.PIC5.Image
        CPAT = ""
        ' The first digit of each pair is the bin's high nibble, the same values MPX1 to MPZ1
        ' already held.
        MPX1 = Val("&H" & Mid(ITEM, 1, 1))
        MPY1 = Val("&H" & Mid(ITEM, 3, 1))
        MPZ1 = Val("&H" & Mid(ITEM, 5, 1))

        ' Only quantized values are compared, so any color in the dominant bin marks a cell, not
        ' just the exact CODE color.
        For J = 0 To 15
            ZZX = 0
            For LL = 0 To 15
                System.Windows.Forms.Application.DoEvents()
                C1 = img35.GetPixel(LL, J)
                SCRAT = Int(C1.R / 16)
                SGRAT = Int(C1.G / 16)
                SBRAT = Int(C1.B / 16)
                If SCRAT = MPX1 And SGRAT = MPY1 And SBRAT = MPZ1 Then
                    PAT(LL, J) = 1
                Else
                    PAT(LL, J) = 0
                End If
            Next LL
        Next J
        ZZX = 0
        CS = 0
        ' Reads PAT along the PATJ spiral, 4 bits per hex digit with the first bit most
        ' significant; 256 bits give 64 digits. Bits 1,0,1,1 give ZZX=11, which is "B". CS counts
        ' the bits in the current digit.
        For II = 0 To 255 Step 1
            If PAT(PATJ(II, 0), PATJ(II, 1)) = 0 Then
                ZZX = ZZX * 2
            Else
                ZZX = ZZX * 2 + 1
            End If
            CS = CS + 1
            If CS > 3 Then
                CS = 0
                ' ZZX is at most 15 here, so the hex string is always one digit.
                CPAT = CPAT & Microsoft.VisualBasic.Right("00" & Hex(ZZX), 1)
                ZZX = 0
            End If
        Next II


        ' Shows the checksum in brackets, followed by the ten-color list.
        TX1.Text = "[" & CRC & "]" & COLCODE

        IMGLOAD = 1

        ' INPF is not cleared here, so after a click every call returns 2 until INPF is set back
        ' to 0; the computed fields are still complete.
        If INPF = 1 Then
            IMGLOAD = 2
        End If

        Exit Function


L0:
        IMGLOAD = 0


    End Function

    ''' <summary>
    ''' Clears only bins 0 to 15, the range every counting pass writes.
    ''' </summary>
    Public Sub CTBL_CLR()

        Dim R8, G8, B8 As Integer
        For R8 = 0 To 15
            For G8 = 0 To 15
                For B8 = 0 To 15
                    CTBL(R8, G8, B8) = 0
                Next B8
            Next G8
        Next R8
    End Sub
    ''' <summary>
    ''' Values 0 to 9 come back as a decimal digit through implicit conversion and 10 to 15 as
    ''' letters; out-of-range values are clamped to "0" or "F".
    ''' </summary>
    Private Function HEXA(ByVal DT As Integer) As String
        HEXA = DT
        Select Case DT
            Case Is < 0
                HEXA = "0"
            Case 10
                HEXA = "A"
            Case 11
                HEXA = "B"
            Case 12
                HEXA = "C"
            Case 13
                HEXA = "D"
            Case 14
                HEXA = "E"
            Case 15
                HEXA = "F"
            Case Is > 15
                HEXA = "F"
        End Select
    End Function

    ''' <summary>
    ''' Saves the 256-pixel copy as TX2.Text plus ".ctg". Returns 1 on success, and 0 if TX2 is
    ''' empty or the save fails. Save without a format argument picks the encoder from the image,
    ''' not from the extension.
    ''' </summary>
    Public Function IMGSAVE() As Integer
        IMGSAVE = 0
        On Error GoTo L0
        If Len(TX2.Text) > 0 Then
            PIC1.Image.Save(Replace(TX2.Text & ".ctg", "\", IO.Path.DirectorySeparatorChar))
            IMGSAVE = 1
        End If
        Exit Function
L0:
        IMGSAVE = 0
    End Function
    ''' <summary>
    ''' Also saves the source image, rotated if IMGLOAD turned it, as ".jpg" first. If the second
    ''' save fails, the result is 0 even though the .jpg may already exist.
    ''' </summary>
    Public Function IMGSAVE1() As Integer
        IMGSAVE1 = 0
        On Error GoTo L0
        If Len(TX2.Text) > 0 Then
            PIC0.Image.Save(Replace(TX2.Text & ".jpg", "\", IO.Path.DirectorySeparatorChar))
            PIC1.Image.Save(Replace(TX2.Text & ".ctg", "\", IO.Path.DirectorySeparatorChar))
            IMGSAVE1 = 1
        End If
        Exit Function
L0:
        IMGSAVE1 = 0
    End Function
    ''' <summary>
    ''' Checks that TX2 is not empty but names the file TX3.Text &amp; NEWTIME() &amp; ".ctg", so
    ''' TX3 must end with a separator if it is meant as a folder. IFNAME holds the saved path on
    ''' success and is empty otherwise.
    ''' </summary>
    Public Function IMGSAVE2() As Integer
        ' Cleared first, so a name from an earlier call does not survive a skipped or failed save.
        IS標準Module1.IFNAME = ""
        Dim IX As String
        IMGSAVE2 = 0
        On Error GoTo L0
        If Len(TX2.Text) > 0 Then
            IX = IS標準Module1.NEWTIME() & ".ctg"
            PIC1.Image.Save(Replace(TX3.Text & IX, "\", IO.Path.DirectorySeparatorChar))
            IS標準Module1.IFNAME = TX3.Text & IX
            IMGSAVE2 = 1
        End If
        Exit Function
L0:
        IS標準Module1.IFNAME = ""
        IMGSAVE2 = 0
    End Function
End Class
