' Declares lookup enumerations whose member names each join letter prefixes to digit groups, such
' as b150a25, hs080_a10 or b080a25bw080_R030. No member has an explicit value, so every enum
' numbers its members 0, 1, 2 and so on in declared order, and inserting or reordering members
' changes the value of each member after it. Several enums repeat a shared suffix across runs of
' members, and these suffixes line up by position with the members of solaio_hs_a_2waymin and
' Resistenza.
Partial Module Module1

    Enum bmin_a_n015_omega01
        b150a25
        b150a30
        b200a25
        b200a40
        b250a25
        b250a50
        b350a25
        b400a50
        b500a25
        b500a60
        b550a25
    End Enum

    ''' <summary>
    ''' Values follow declaration, not the digits in the names: b550a25 is 6 and b500a60 is 7, so
    ''' comparing two values does not compare their digits.
    ''' </summary>
    Enum bmin_a_n030_omega01
        b150a25
        b200a40
        b300a25
        b300a40
        b400a25
        b400a50
        b550a25
        b500a60
        b550a40
        b600a25
    End Enum

    Enum bmin_a_n050_omega01
        b200a30
        b250a25
        b300a40
        b500a25
        b500a50
        b550a25
        b550a60
        b600a30
        b600a75
    End Enum

    Enum bmin_a_n070_omega01
        b300a30
        b350a25
        b500a25
        b550a40
        b600a25
        b550a60
        b600a45
        ''' <summary>
        ''' bmag600 is the only name in the b enums without an a group; it is always the last
        ''' member, with value 7 here, 9 in bmin_a_n070_omega05 and 7 in bmin_a_n070_omega10.
        ''' </summary>
        bmag600
    End Enum

    Enum bmin_a_n015_omega05
        b150a25
        b150a35
        b200a25
        b200a45
        b300a25
        b300a45
        b450a25
        b450a45
        b500a25
    End Enum

    Enum bmin_a_n030_omega05
        b150a25
        b150a35
        b200a25
        b200a45
        b300a25
        b300a45
        b550a25
        b450a50
        b600a25
        b550a55
    End Enum

    Enum bmin_a_n050_omega05
        b150a25
        b250a35
        b350a25
        b300a45
        b550a25
        b450a50
        b600a25
        b500a60
        b600a50
        b600a70
    End Enum

    Enum bmin_a_n070_omega05
        b200a30
        b250a25
        b350a40
        b550a25
        b500a50
        b600a40
        b500a60
        b600a50
        b600a75
        bmag600
    End Enum

    Enum bmin_a_n015_omega10
        b150a25
        b200a25
        b200a40
        b250a25
        b300a35
        b400a25
        b400a45
        b500a25
    End Enum

    Enum bmin_a_n030_omega10
        b150a25
        b150a30
        b200a25
        b200a40
        b300a25
        b250a50
        b400a25
        b450a50
        b550a25
        b500a40
        b600a30
    End Enum

    Enum bmin_a_n050_omega10
        b150a25
        b200a40
        b400a25
        b250a40
        b550a25
        b450a45
        b600a30
        b500a60
        b600a45
        b600a60
    End Enum

    Enum bmin_a_n070_omega10
        b200a30
        b300a25
        b300a50
        b600a30
        b500a50
        b600a45
        b600a60
        bmag600
    End Enum


    ''' <summary>
    ''' The smin enums use an s prefix, and their lengths differ: the mu035 pair has six and five
    ''' members, while the mu070 pair has six each.
    ''' </summary>
    Enum smin_a_mu035_1l
        s100a10
        s110a10
        s120a20
        s150a25
        s180a40
        s230a55
    End Enum

    Enum smin_a_mu035_2l
        s120a10
        s140a10
        s160a25
        s200a45
        s250a55
    End Enum

    Enum smin_a_mu070_1l
        s120a10
        s130a10
        s140a25
        s160a35
        s210a50
        s270a60
    End Enum

    Enum smin_a_mu070_2l
        s120a10
        s140a10
        s170a25
        s220a35
        s270a55
        s350a60
    End Enum

    Enum bmin_a_mu02
        b200a25
        b200a31
        b300a25
        b250a40
        b350a35
        b350a45
        b350a61
    End Enum

    Enum bmin_a_mu05
        b200a25
        b200a36
        b300a31
        b300a45
        b400a38
        b350a45
        b450a40
        b350a63
        b450a75
    End Enum

    Enum bmin_a_mu07_pl
        b200a32
        b300a27
        b250a46
        b350a40
        b350a53
        b450a40
        b350a57
        b450a51
        ''' <summary>
        ''' This member takes its value from declared order, like the members before it.
        ''' </summary>
        b450a70
    End Enum

    Enum bmin_a_mu07_1l
        b155a25
        b175a35
        b230a55
        b295a70
    End Enum

    Enum piapiane_hs_a
        hs150_a10
        hs180_a15
        hs200_a25
        hs200_a35
        hs200_a45
        hs200_a50
    End Enum
    ''' <summary>
    ''' The three solaio enums list the same six hs prefixes in the same order, so hs100 has value 2
    ''' in each of them, as s100 does in Spess_muri_noport.
    ''' </summary>
    Enum solaio_hs_a_1way
        hs060_a10
        hs080_a20
        hs100_a30
        hs120_a40
        hs150_a55
        hs175_a65
    End Enum

    Enum solaio_hs_a_2waymin
        hs060_a10
        hs080_a10
        hs100_a15
        hs120_a20
        hs150_a30
        hs175_a40
    End Enum

    Enum solaio_hs_a_2waymag
        hs060_a10
        hs080_a15
        hs100_a20
        hs120_a25
        hs150_a40
        hs175_a50
    End Enum

    ''' <summary>
    ''' Members run in groups sharing an hs suffix: four with hs080_a10, then three each for
    ''' hs100_a15, hs120_a20, hs150_a30 and hs175_a40. These suffixes are the names at positions 1
    ''' to 5 of solaio_hs_a_2waymin.
    ''' </summary>
    Enum nervate_b_a_hs_a_sa
        b080_a15_hs080_a10
        b100_a35_hs080_a10
        b120_a25_hs080_a10
        b200_a15_hs080_a10
        b120_a45_hs100_a15
        b160_a40_hs100_a15
        b250_a30_hs100_a15
        b160_a60_hs120_a20
        b190_a55_hs120_a20
        b300_a40_hs120_a20
        b220_a75_hs150_a30
        b260_a70_hs150_a30
        b410_a60_hs150_a30
        b280_a90_hs175_a40
        b350_a75_hs175_a40
        b500_a70_hs175_a40
    End Enum

    ''' <summary>
    ''' The hs suffixes match the sa variant, but the runs are four, three, three, two and two long,
    ''' so from hs150_a30 on a run starts at a different value.
    ''' </summary>
    Enum nervate_b_a_hs_a_lv
        b080_a10_hs080_a10
        b100_a25_hs080_a10
        b120_a15_hs080_a10
        b200_a10_hs080_a10
        b120_a35_hs100_a15
        b160_a25_hs100_a15
        b250_a15_hs100_a15
        b160_a45_hs120_a20
        b190_a40_hs120_a20
        b300_a30_hs120_a20
        b310_a60_hs150_a30
        b600_a50_hs150_a30
        b450_a70_hs175_a40
        b700_a60_hs175_a40
    End Enum

    ''' <summary>
    ''' Each run of four members shares one bw and R suffix. Integer division of a value by 4 gives
    ''' the position of its R suffix in Resistenza: b300a40bw110_R090 is 10, and 10 \ 4 = 2, which
    ''' is R090.
    ''' </summary>
    Enum trav_bmin_a_sa
        b080a25bw080_R030
        b120a20bw080_R030
        b160a15bw080_R030
        b200a15bw080_R030
        b120a40bw100_R060
        b160a35bw100_R060
        b200a30bw100_R060
        b300a25bw100_R060
        b150a55bw110_R090
        b200a45bw110_R090
        b300a40bw110_R090
        b400a35bw110_R090
        b200a65bw130_R120
        b240a60bw130_R120
        b300a55bw130_R120
        b500a50bw130_R120
        b240a80bw150_R180
        b300a70bw150_R180
        b400a65bw150_R180
        b600a60bw150_R180
        b280a90bw170_R240
        b350a80bw170_R240
        b500a75bw170_R240
        b700a70bw170_R240
    End Enum

    ''' <summary>
    ''' The runs per R suffix are two, two, two, then four, four and four long, so the division by 4
    ''' used with trav_bmin_a_sa does not apply here; b200a45bw130_R120 is 6.
    ''' </summary>
    Enum trav_bmin_a_co
        b080a15bw080_R030
        b160a12bw080_R030
        b120a25bw100_R060
        b200a12bw100_R060
        b150a35bw110_R090
        b250a25bw110_R090
        b200a45bw130_R120
        b300a35bw130_R120
        b450a35bw130_R120
        b500a30bw130_R120
        b240a60bw150_R180
        b400a50bw150_R180
        b550a50bw150_R180
        b600a40bw150_R180
        b280a75bw170_R240
        b500a60bw170_R240
        b650a60bw170_R240
        b700a50bw170_R240
    End Enum

    ''' <summary>
    ''' The values 0 to 5 follow ascending digits, matching the hs prefix order of the solaio enums.
    ''' </summary>
    Enum Spess_muri_noport
        s060
        s080
        s100
        s120
        s150
        s175
    End Enum

    ''' <summary>
    ''' The values 0 to 5 follow the order in which the R suffixes first appear in both trav enums.
    ''' </summary>
    Enum Resistenza
        R030
        R060
        R090
        R120
        R180
        R240
    End Enum

End Module
