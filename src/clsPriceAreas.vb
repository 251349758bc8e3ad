''' <summary>
''' Groups outlets into price zones and draws them on a map. Run_PriceAreas rebuilds the PZ table
''' from GAS_TACTIC_RESULT in two rings: each outlet's top competitors, then those competitors' own
''' top competitors. It joins outlets that share any competitor into connected groups with
''' CIASrecursiva, writes the zone numbers back to PZ and ZONES, and sends each zone's competitor
''' points to page script in webBrowser1. The order matters because later updates read the zone and
''' volume columns written by earlier steps.
''' </summary>
Class clsPriceAreas
    Public Function Run_PriceAreas(ByVal Min_N_KC As Integer, ByVal Min_VOL_Change As Integer) As Boolean

        Try

            ' PZ is dropped and recreated on every run, so results are always rebuilt from
            ' scratch.
            BD.QueryInsert("drop table PZ", "")

            BD.QueryInsert("CREATE TABLE IF NOT EXISTS `PZ` ( `ID` INT(10) NOT NULL AUTO_INCREMENT, `SO` INT(10) NOT NULL, `Competitor_ID` INT(10) NOT NULL, `Type_Comp` VARCHAR(5) NOT NULL, `CIA_ID` INT(10) NOT NULL, `Ref_Prod` SMALLINT(6) NOT NULL,  `Vol_Change` INT(10) NOT NULL, `Vol_SO_EFFECT` INT(10) NOT NULL, `ZONE_ID` INT(10) NOT NULL, `KC` TINYINT(4) NOT NULL, `ACTIVE` SMALLINT(6) NOT NULL DEFAULT '1', `COMMENTS` VARCHAR(200) NOT NULL DEFAULT '', " & vbTab & "PRIMARY KEY (`ID`) ) COLLATE='utf8_general_ci' ENGINE = MyISAM ROW_FORMAT=DEFAULT", "")

            Dim Q_Outlets As DataTable = BD.queryDataTable("Select * From OUTL Where (P1_BR_NAME='TERPEL' or P1_BR_NAME='ACCEL') And (Type_Of_Operation<5) And (P1_Vol>0)")

            Dim TBMin_N_KC_SO As DataTable

            For x As Integer = 0 To Q_Outlets.Rows.Count - 1

                ' The first ring is tagged 'PRIM', with CIA_ID set to the outlet itself. Unlike
                ' the query below, it does not leave out the row where SO equals Competitor_ID,
                ' and it takes Min_N_KC + 1 rows.
                BD.QueryInsert("INSERT Into PZ (`SO` ," & vbTab & "`Competitor_ID`, `CIA_ID`, `Ref_Prod`, `Vol_Change`, `Type_Comp` )  Select `SO` , `Competitor_ID`, " & Q_Outlets.Rows(x).Item("OUTL_ID") & ", 1, Vol_Change, 'PRIM' From `GAS_TACTIC_RESULT`  " & _
                            " Where(SO = " & Q_Outlets.Rows(x).Item("OUTL_ID") & " )" & _
                            " Order By VOL_CHANGE Desc Limit 0," & Min_N_KC + 1, "")

                ' This picks at most Min_N_KC other outlets whose Vol_Change is above
                ' Min_VOL_Change, highest first. These seed the second ring.
                TBMin_N_KC_SO = BD.queryDataTable("Select `SO` , `Competitor_ID`, " & x & ", 1, Vol_Change From `GAS_TACTIC_RESULT`  " & _
                            " Where(SO = " & Q_Outlets.Rows(x).Item("OUTL_ID") & " And Vol_Change>" & Min_VOL_Change & " And (SO <> Competitor_ID))" & _
                            " Order By VOL_CHANGE Desc Limit 0," & Min_N_KC)

                If TBMin_N_KC_SO.Rows.Count > 0 Then

                    For i As Integer = 0 To TBMin_N_KC_SO.Rows.Count - 1
                        ' Each competitor's own top competitors are inserted as 'SEC' but keep the
                        ' original outlet's CIA_ID, so both rings belong to that outlet.
                        BD.QueryInsert("INSERT Into PZ (`SO` ," & vbTab & "`Competitor_ID`, `CIA_ID`, `Ref_Prod`, `Vol_Change`, `Type_Comp` )  Select `SO` , `Competitor_ID`, " & Q_Outlets.Rows(x).Item("OUTL_ID") & ", 1, Vol_Change, 'SEC' From `GAS_TACTIC_RESULT`  " & _
                            " Where(SO = " & TBMin_N_KC_SO.Rows(i).Item("Competitor_ID") & " And Vol_Change>" & Min_VOL_Change & " And (SO <> Competitor_ID))" & _
                            " Order By VOL_CHANGE Desc Limit 0," & Min_N_KC, "")
                    Next

                End If

            Next

            ' Every pair of outlets that shares a competitor becomes a row, in both directions and
            ' including self pairs. zoneID is an empty column for the flood fill to fill in.
            Dim TB As DataTable = BD.QueryView("select distinct a.CIA_ID as CIAfrom, b.CIA_ID as CIAto, null as zoneID from PZ as a inner join PZ as b on (a.Competitor_ID=b.Competitor_ID) order by  a.CIA_ID, b.CIA_ID", "")
            Dim ZONE_ID As Integer = 1
            For i As Integer = 0 To TB.Rows.Count - 1
                ' Each still unlabelled pair of two different outlets starts a new zone. For
                ' example, if 10 and 20 share a competitor, the rows from (10,20) onward put all
                ' rows of 10 and 20 in zone 1.
                If IsDBNull(TB.Rows(i).Item("zoneID")) And TB.Rows(i).Item("CIAfrom") <> TB.Rows(i).Item("CIAto") Then
                    Me.CIASrecursiva(TB, TB.Rows(i).Item("CIAfrom"), ZONE_ID)
                    ZONE_ID = ZONE_ID + 1
                End If
            Next

            ' Outlets whose only pair is with themselves, such as (30,30) above, each get a zone
            ' of their own after the linked groups.
            For Each Filas As DataRow In TB.Select("zoneID is null and CIAfrom= CIAto")
                Me.CIASrecursiva(TB, Filas.Item("CIAfrom"), ZONE_ID)
                ZONE_ID = ZONE_ID + 1
            Next


            Dim save_CIA As Integer = 0

            ' TB is sorted by CIAfrom, and all of an outlet's rows carry one zone. So one update
            ' per distinct outlet is enough, and the change of CIAfrom marks when to run it.
            For r As Integer = 0 To TB.Rows.Count - 1
                If TB.Rows(r).Item("CIAfrom") <> save_CIA Then
                    BD.QueryUpdate("update PZ set ZONE_ID=" & TB.Rows(r).Item("zoneID") & " where CIA_ID=" & TB.Rows(r).Item("CIAfrom"), "")
                    save_CIA = TB.Rows(r).Item("CIAfrom")
                End If
            Next


            ' Vol_SO_EFFECT stores the reverse effect: the volume change on the competitor's row
            ' that points back at this outlet.
            BD.QueryUpdate("update PZ " & _
                        "Inner Join GAS_TACTIC_RESULT on  " & _
                        "(PZ.Competitor_ID=GAS_TACTIC_RESULT.SO) and (GAS_TACTIC_RESULT.Competitor_ID=PZ.SO) " & _
                        "Set PZ.Vol_SO_EFFECT = GAS_TACTIC_RESULT.VOL_CHANGE " & _
                        " Where Ref_Prod=1;", "")

            BD.QueryUpdate("update PZ " & _
                        " Set PZ.Type_Comp = 'SO' " & _
                        " Where (PZ.SO=PZ.Competitor_ID) and  Ref_Prod=1;", "")

            BD.QueryDelete("delete from ZONES", "")


            ' ZONES is refilled with one row per zone, named "Zona " plus the number.
            BD.QueryInsert("insert into ZONES(ZONE_ID, Zone_Name) select distinct zone_ID , cast( concat('Zona ', zone_ID) as char) from PZ order by Zone_ID", "")

            BD.QueryDelete("delete from ZONES_COORDINATES", "")

            webBrowser1.Document.InvokeScript("PriceZonesClear")


            Dim TBzonas As DataTable = BD.QueryView("select distinct zone_ID from PZ order by Zone_ID", "")
            For z As Integer = 0 To TBzonas.Rows.Count - 1

                ' Points come from the competitor's coordinates in OUTL, because the join uses
                ' Competitor_ID. Only ACTIVE rows are included.
                TB = BD.QueryView("Select distinct `CIA_ID` as SO, ZONE_ID, `Competitor_ID`, OUTL.Laty_Num, OUTL.LonX_Num  From PZ INNER JOIN OUTL on OUTL.OUTL_ID=PZ.`Competitor_ID` Where ACTIVE=1 and Zone_ID=" & TBzonas.Rows(z).Item("Zone_ID") & " Order by CIA_ID, OUTL.Laty_Num, OUTL.LonX_Num", "")
                Dim PARAMETERS(2) As Object
                Dim CIA As Integer = 0
                For zz As Integer = 0 To TB.Rows.Count - 1

                    ' Four corners sit 0.0005 degrees around each point. For example, latitude
                    ' 4.6000 gives 4.5995 and 4.6005, in the order (-,-), (+,+), (-,+), (+,-).
                    PARAMETERS(0) = TB.Rows(zz).Item("Laty_Num") - 0.0005
                    PARAMETERS(1) = TB.Rows(zz).Item("LonX_Num") - 0.0005
                    PARAMETERS(2) = zz
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", PARAMETERS)

                    PARAMETERS(0) = TB.Rows(zz).Item("Laty_Num") + 0.0005
                    PARAMETERS(1) = TB.Rows(zz).Item("LonX_Num") + 0.0005
                    PARAMETERS(2) = zz + 1
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", PARAMETERS)

                    PARAMETERS(0) = TB.Rows(zz).Item("Laty_Num") - 0.0005
                    PARAMETERS(1) = TB.Rows(zz).Item("LonX_Num") + 0.0005
                    PARAMETERS(2) = zz + 2
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", PARAMETERS)

                    PARAMETERS(0) = TB.Rows(zz).Item("Laty_Num") + 0.0005
                    PARAMETERS(1) = TB.Rows(zz).Item("LonX_Num") - 0.0005
                    PARAMETERS(2) = zz + 3
                    webBrowser1.Document.InvokeScript("PriceZonesChargePoints", PARAMETERS)

                Next

                PARAMETERS(0) = TBzonas.Rows(z).Item("Zone_ID")
                ' Once all of a zone's points are sent, the zone is built from them and passed its
                ' ID in slot 0.
                webBrowser1.Document.InvokeScript("creatingZones", PARAMETERS)

            Next

            Return True
        Catch ex As Exception
            ' Any exception returns False. Work already written to the database or the map stays
            ' in place.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' This depth-first flood fill labels every row that starts at CIAfrom, then follows each
    ''' CIAto. Rows already labelled are skipped, so cycles end. The rows of tb are changed in
    ''' place.
    ''' </summary>
    Public Sub CIASrecursiva(ByRef tb As DataTable, ByVal CIAfrom As Integer, ByVal ZONE_ID As Integer)
        For Each Filas As DataRow In tb.Select("CIAfrom = " & CIAfrom & "")
            If IsDBNull(Filas("zoneID")) Then
                Filas("zoneID") = ZONE_ID
                Me.CIASrecursiva(tb, Filas.Item("CIAto"), ZONE_ID)
            End If

        Next
    End Sub

End Class
