' Copies weather records from the database reached through db_L into the one reached through db_D,
' one table at a time: daily summaries in noaa_jour, monthly summaries in noaa_mois, alldata,
' minimaxi, and the readings table named by L_table into data. Each Lit_* function first calls a
' CopieDB.Get_last_* routine. It then selects the source rows from the stored timestamp on, copies
' each row as text into one of the module's public structure arrays, and at once passes that
' element to the matching Update_* function. Each Update_* function builds a literal INSERT with
' decimal commas turned into dots, runs it through DBase.Encode and executes it on db_D. Reads and
' writes use different connections, so a write never goes through the connection whose reader is
' still open, and the shared cmd variable is replaced by every read and every write.
Imports System.Data

Module InsertionDonnees

    ''' <summary>
    ''' Rows of the latest Lit_data call. The read loop resizes it to exactly the number of rows
    ''' returned, starting at index 0. After a read that returns no rows it still holds whatever the
    ''' previous call left, or Nothing before the first call.
    ''' </summary>
    Public Data_record() As _Data_record
    ''' <summary>
    ''' Rows of the latest Lit_minimaxi call. Unlike the other arrays, it is reset to a single
    ''' default element before the read, so after a read with no rows it holds one record with every
    ''' field at its default rather than older rows.
    ''' </summary>
    Public Minimaxi_record() As _Minimaxi_record
    ''' <summary>
    ''' Rows of the latest Lit_alldata call, sized to the row count the same way as Data_record; an
    ''' empty read leaves earlier contents in place.
    ''' </summary>
    Public Alldata_record() As _alldata_record
    ''' <summary>
    ''' Rows of the latest Lit_jour call, index for index with Vent_Jour, which that loop grows in
    ''' step.
    ''' </summary>
    Public DataRecord_Jour() As _Datarecord_Jour
    ''' <summary>
    ''' Rows of the latest Lit_mois call; an empty read leaves the previous contents untouched
    ''' because the array is only resized when a row arrives.
    ''' </summary>
    Public DataRecord_Mois() As _Datarecord_Mois
    ''' <summary>
    ''' Lit_jour resizes this to the same length as DataRecord_Jour and resets each new element to
    ''' its default; the shown code fills no direction fields in it.
    ''' </summary>
    Public Vent_Jour() As _Vent
    Public Vent_mois() As _Vent
    Dim iw As Integer

    ''' <summary>
    ''' One row of the readings table named by L_table. Every column but tstamp is kept as the text
    ''' ToString gives, so a NULL column arrives as an empty string, and a decimal may carry a comma
    ''' under a culture that writes one; Update_data swaps such commas for dots. Lit_data fills
    ''' every field, so Update_data can call Replace on each of them without meeting Nothing.
    ''' </summary>
    Public Structure _Data_record
        ''' <summary>
        ''' Numeric timestamp filled by implicit conversion from the column value; a NULL tstamp
        ''' makes that conversion throw, and Lit_data then stops the whole read.
        ''' </summary>
        Public tstamp As ULong
        Public recdateUTC As String
        Public recdateTZ As String
        Public archiveInterval As String
        Public winddir As String
        Public windspeed As String
        Public windgust As String
        Public indoorhumidity As String
        Public outdoorhumidity As String
        Public indoortemperature As String
        Public outdoortemperature As String
        Public hioutdoortemperature As String
        Public lowoutdoortemperature As String
        Public barometricpressure As String
        Public evapotranspiration As String
        Public uvindex As String
        Public solarradiation As String
        Public windchill As String
        Public indoorheatindex As String
        Public outdoorheatindex As String
        Public dewpoint As String
        Public frostpoint As String
        Public sealevelpressure As String
        Public barometer3H As String
        Public pressurealtitude As String
        Public cloudbase As String
        Public airdensity As String
        Public virtualtemperature As String
        Public vaporpressure As String
        Public windrun As String
        Public windrundaily As String
        Public windrunmonthly As String
        Public windrunyearly As String
        Public moonphase As String
        Public daily_ET As String
        Public daily_UV As String
        Public daily_SolarRad As String
        Public instantrain As String
        Public rain_hourly As String
        Public rain_daily As String
        Public last24hrrain As String
        Public rain_monthly As String
        Public rain_yearly As String
        Public rain_total As String
        Public rainrate As String
        Public hiuv As String
        Public hisolarrad As String
        Public hiTHSW As String
        Public lowTHSW As String
        Public hiTHW As String
        Public lowTHW As String
        Public degdaysheating As String
        Public degdayscooling As String
        Public degdaysheatingdaily As String
        Public degdayscoolingdaily As String
        Public degdaysheatingmonthly As String
        Public degdayscoolingmonthly As String
        Public degdaysheatingyearly As String
        Public degdayscoolingyearly As String
        Public ch1temperature As String
        Public ch1humidity As String
        Public ch2temperature As String
        Public ch2humidity As String
        Public ch3temperature As String
        Public ch3humidity As String
        Public soil1temperature As String
        Public soil1moisture As String
        Public leaf1Wetness As String
        Public soil2temperature As String
        Public soil2moisture As String
        Public leaf2Wetness As String
        Public soil3temperature As String
        Public soil3moisture As String
        Public leaf3Wetness As String
        Public soil4temperature As String
        Public soil4moisture As String
        Public leaf4Wetness As String
        ''' <summary>
        ''' Taken from the amj column and written back to AMJ as is, without the comma swap the
        ''' measurement fields get.
        ''' </summary>
        Public AMJ As String
    End Structure


    ''' <summary>
    ''' One row of noaa_jour. Lit_jour fills only the fields named in its SELECT; the others, such
    ''' as Max_Bar, Min_H, Moy_H, T20 or ET_jour, stay Nothing. Update_jour may only use filled
    ''' fields, because calling Replace on a field that is still Nothing throws, and the whole row
    ''' is then only logged, not written.
    ''' </summary>
    Public Structure _Datarecord_Jour
        ''' <summary>
        ''' Read by implicit conversion from the tstamp column and written back by Update_jour
        ''' inside quotes.
        ''' </summary>
        Public Tstamp As ULong
        Public annee As String
        Public mois As String
        Public jour As String
        Public recdateUTC As String
        Public AMJ As String
        Public hSoleilJour As String
        Public JourSoleil As String
        Public LeverJour As String
        Public CoucherJour As String
        Public DureeJour As String
        ''' <summary>
        ''' Filled from the pluie column; Update_jour writes it to Pluie after the comma swap.
        ''' </summary>
        Public pluie As String
        ''' <summary>
        ''' Filled from the vent_moy column, not from a column named vent, and written back to
        ''' Vent_Moy.
        ''' </summary>
        Public vent As String
        Public N As String
        Public NNE As String
        Public NE As String
        Public ENE As String
        Public E As String
        Public ESE As String
        Public SE As String
        Public SSE As String
        Public S As String
        Public SSO As String
        Public SO As String
        Public OSO As String
        Public O As String
        Public ONO As String
        Public NO As String
        Public NNO As String
        Public Max_Bar As String
        Public Min_Bar As String
        Public Min_T As String
        Public H_Min_T As String
        Public Max_T As String
        Public H_Max_T As String
        Public Min_H As String
        Public H_Min_H As String
        Public Max_H As String
        Public H_Max_H As String
        Public Max_Dew As String
        Public Min_Dew As String
        Public Max_Raf As String
        ''' <summary>
        ''' Holds the H_rafale text as read; Update_jour writes it without the comma swap, like the
        ''' other H_ time fields.
        ''' </summary>
        Public H_Max_Raf As String
        Public Min_Chill As String
        ''' <summary>
        ''' Filled from UV_max and written back to UV_Max.
        ''' </summary>
        Public max_UV As String
        Public Max_Solar As String
        Public h_UV As String
        Public h_Solar As String

        Public Moy_T As String
        Public Moy_H As String
        Public Moy_Dew As String
        Public Moy_Bar As String
        Public Moy_tmax As String
        Public Moy_tmin As String
        ''' <summary>
        ''' Filled from vent_dom and written to the same column without the comma swap.
        ''' </summary>
        Public VentDom As String
        Public T20 As String
        Public UV_dose As String
        Public UV_moy As String
        Public Solaravg_jour As String
        Public daily_solarrad As String
        Public Energie_jour As String
        Public amplitude As String
        Public ET_jour As String
        Public WindRun_Jour As String

        Public DegDayHeat_Jour As String
        Public DegDayCool_Jour As String
    End Structure

    ''' <summary>
    ''' One row of noaa_mois. Lit_mois fills every field except UV_max; the UV_Max column is read
    ''' into and written from max_uv instead, so UV_max stays Nothing and must not be passed to
    ''' Replace.
    ''' </summary>
    Public Structure _Datarecord_Mois
        Public Tstamp As ULong
        Public annee As String
        Public mois As String
        Public vent As String
        Public pluie As String
        Public max_rafale As String
        Public J_max_rafale As String
        Public Dir_Dom As String
        Public Moy_tmax As String
        Public Moy_tmin As String
        Public Moy_T As String
        Public Max_T As String
        Public J_Max_T As String
        Public Min_T As String
        Public J_Min_T As String
        Public N As String
        Public NNE As String
        Public NE As String
        Public ENE As String
        Public E As String
        Public ESE As String
        Public SE As String
        Public SSE As String
        Public S As String
        Public SSO As String
        Public SO As String
        Public OSO As String
        Public O As String
        Public ONO As String
        Public NO As String
        Public NNO As String
        Public T0 As String
        Public T20 As String
        Public T30 As String
        Public T35 As String
        Public Tm0 As String
        Public Tm5 As String
        Public PJour As String
        Public Pplus10 As String
        Public Pluie_m1 As String
        Public P1 As String
        Public P5 As String
        Public P10 As String
        Public V36 As String
        Public V50 As String
        Public UV_dose As String
        Public UV_max As String
        ''' <summary>
        ''' Holds the Rad_moy_m2_heure column, read and written back under that column name.
        ''' </summary>
        Public Rad As String
        Public Max_pluie As String
        Public J_Max_Pluie As String
        Public amplitude_max As String
        Public j_amplitude_max As String
        Public amplitude_min As String
        Public j_amplitude_min As String

        ''' <summary>
        ''' Filled from vent_max, with its day kept in j_max_vent, which comes from j_vent_max.
        ''' </summary>
        Public max_vent As String
        Public j_max_vent As String

        ''' <summary>
        ''' Filled from energie_mois_w_m2 and written back to that column after the comma swap.
        ''' </summary>
        Public energie_mois As String

        ''' <summary>
        ''' Filled from uv_max and used for the UV_Max column in both the insert and the update
        ''' part; j_max_uv pairs with the column j_uv.
        ''' </summary>
        Public max_uv As String
        Public j_max_uv As String

        ''' <summary>
        ''' Filled from solar_max, with its day kept in j_max_solar, which comes from j_solar.
        ''' </summary>
        Public max_solar As String
        Public j_max_solar As String
    End Structure
    Public Structure _HMiniMaxi
        Public Tstamp As ULong
        Public recdatetz As String
        Public Heure As String
        Public valeur As String
    End Structure
    ''' <summary>
    ''' One row of minimaxi. Every field is text except tstamp, including the TStamp_ fields that go
    ''' with each extreme, so Update_minimaxi writes those through SqlValue as quoted literals.
    ''' chill_moy and the vent_maxi group are neither selected by Lit_minimaxi nor written by
    ''' Update_minimaxi, so they stay Nothing.
    ''' </summary>
    Public Structure _Minimaxi_record
        Public tstamp As ULong
        Public recdateTZ As String
        Public recdateUTC As String
        Public annee As String
        Public mois As String
        Public jour As String

        ''' <summary>
        ''' Selected from ventdom and written back unchanged, without the comma swap.
        ''' </summary>
        Public ventdom As String

        Public t_out_mini As String
        Public TStamp_t_out_mini As String
        Public recdateTZ_t_out_mini As String

        Public t_out_maxi As String
        Public TStamp_t_out_maxi As String
        Public recdateTZ_t_out_maxi As String
        Public h_out_mini As String
        Public TStamp_h_out_mini As String
        Public recdateTZ_h_out_mini As String

        Public h_out_maxi As String
        Public TStamp_h_out_maxi As String
        Public recdateTZ_h_out_maxi As String

        Public chill_mini As String
        Public TStamp_chill_mini As String
        Public recdateTZ_chill_mini As String

        Public dew_mini As String
        Public TStamp_dew_mini As String
        Public recdateTZ_dew_mini As String

        Public dew_maxi As String
        Public TStamp_dew_maxi As String
        Public recdateTZ_dew_maxi As String
        Public bar_mini As String
        Public TStamp_bar_mini As String
        Public recdateTZ_bar_mini As String
        Public bar_maxi As String
        Public TStamp_bar_maxi As String
        Public recdateTZ_bar_maxi As String
        Public vent_maxi As String
        Public TStamp_vent_maxi As String
        Public recdateTZ_vent_maxi As String
        Public Gust_maxi As String
        Public TStamp_Gust_maxi As String
        Public recdateTZ_Gust_maxi As String
        Public UV_maxi As String
        Public TStamp_UV_maxi As String
        Public recdateTZ_UV_maxi As String
        Public SolarRad_maxi As String
        Public TStamp_SolarRad_maxi As String
        Public recdateTZ_SolarRad_maxi As String

        Public Rain_jour As String
        Public t_out_moy As String
        Public h_out_moy As String
        Public chill_moy As String
        Public dew_moy As String
        Public bar_moy As String
        Public vent_moy As String
        Public UV_moy As String

        Public UV_Dose_jour As String
        ''' <summary>
        ''' Filled from the SolarRad_moy column and written back to SolarRad_moy.
        ''' </summary>
        Public daily_solarrad As String
        ''' <summary>
        ''' Filled from daily_energy and written back to it.
        ''' </summary>
        Public Energie_jour As String
        Public ET_jour As String
        Public DegdayHeat_Jour As String
        Public DegdayCool_Jour As String
        Public WindRun_Jour As String
    End Structure

    ''' <summary>
    ''' Sixteen _dir_vent values, one per direction field, named like the sixteen direction columns
    ''' N to NNO in noaa_jour and noaa_mois and kept in the same order.
    ''' </summary>
    Public Structure _Vent
        Public N As _dir_vent
        Public NNE As _dir_vent
        Public NE As _dir_vent
        Public ENE As _dir_vent
        Public E As _dir_vent
        Public ESE As _dir_vent
        Public SE As _dir_vent
        Public SSE As _dir_vent
        Public S As _dir_vent
        Public SSO As _dir_vent
        Public SO As _dir_vent
        Public OSO As _dir_vent
        Public O As _dir_vent
        Public ONO As _dir_vent
        Public NO As _dir_vent
        Public NNO As _dir_vent
    End Structure

    ''' <summary>
    ''' One row of alldata, each column kept as ToString text under the column's own name, plus
    ''' tstamp as a number. alldata_Date holds the DateTime column text, which Update_alldata does
    ''' not write.
    ''' </summary>
    Public Structure _alldata_record
        Public alldata_Date As String
        Public T As String
        Public Tmax As String
        Public Tmin As String
        Public H As String
        Public D As String
        Public W As String
        Public G As String
        Public B As String
        Public RR As String
        Public R As String
        Public P As String
        Public S As String
        Public UV As String
        Public A As String
        ''' <summary>
        ''' Read last in Lit_alldata by implicit conversion; a NULL tstamp throws there, and the row
        ''' is logged and skipped.
        ''' </summary>
        Public tstamp As ULong
    End Structure

    ''' <summary>
    ''' Copies noaa_jour rows from db_L to db_D. It returns False when the source connection cannot
    ''' be opened or when the query or reader fails, and True once the loop ends, even if some rows
    ''' failed to convert; those rows are logged and skipped. The result of each Update_jour call is
    ''' not checked, so a failed write shows only in the log.
    ''' </summary>
    Public Function Lit_jour() As Boolean

        ' Called before D_last_tstamp_NOAAJour is read, so whatever timestamp it stores there
        ' becomes the lower bound of the query.
        CopieDB.Get_last_NOAA_J()
        ' Starts at -1 so the first row lands at index 0; after the loop nr is the last index, or
        ' -1 when no row came back.
        Dim nr As Integer = -1
        ' Uses >= rather than >, so the row at the stored timestamp is read again; Update_jour's
        ' ON DUPLICATE KEY UPDATE then overwrites the copy already in db_D instead of failing on
        ' it. The timestamp is concatenated directly into the SQL text.
        Dim sSQL As String = "SELECT `Tstamp`, `Annee`, `Mois`, `Jour`, `AMJ`, `Lever_jour`, `coucher_jour`, `duree_jour_minutes`, `soleil_jour_minutes`, `jour_ensoleille`, `vent_dom`, `Pluie`, `Max_Rafale`, `H_Rafale`, `Vent_Moy`, `Moy_T`, `Max_T`, `H_Max_T`, `Min_T`, `H_Min_T`, `N`, `NNE`, `NE`, `ENE`, `E`, `ESE`, `SE`, `SSE`, `S`, `SSO`, `SO`, `OSO`, `O`, `ONO`, `NO`, `NNO`, `UV_dose`, `UV_Max`, `UV_Moy`, `Solaravg_jour`, `energie_jour`, `amplitude`, `h_solar`, `h_uv`, `max_solar`  FROM `noaa_jour` where tstamp >= " & D_last_tstamp_NOAAJour & ";"
        ' The query is built first but only sent if the source connection opens; otherwise the
        ' function returns False without touching the arrays.
        If DBase.L_Connexion_DB = False Then Return False

        ' Goes to db_L, the source; the writes made inside the loop use db_D, so the connection
        ' holding the open reader carries no other statement.
        cmd = New Odbc.OdbcCommand(sSQL, db_L)
        Try
            Dim dr As Odbc.OdbcDataReader = cmd.ExecuteReader()
            While dr.Read()
                nr += 1
                ' Both arrays grow by one each row so they stay the same length. ReDim Preserve
                ' copies the existing elements, and resizing to nr also drops any longer contents
                ' left by an earlier call: for example, 30 old rows are cut to 1 on the first row
                ' of a new read.
                ReDim Preserve Vent_Jour(nr)
                ReDim Preserve DataRecord_Jour(nr)
                ' Resets the new slot so no field keeps a value from an older row at that index;
                ' for a structure, Nothing means every field at its default, so strings are
                ' Nothing and Tstamp is 0.
                DataRecord_Jour(nr) = Nothing
                Vent_Jour(nr) = Nothing
                'met les données dans la structure 
                Try
                    With DataRecord_Jour(nr)

                        ' Implicit conversion to ULong; a NULL or non-numeric tstamp throws here,
                        ' the inner Catch logs it and the loop moves to the next row.
                        .Tstamp = dr.Item("tstamp")
                        ' ToString of a NULL column gives an empty string, so text fields are
                        ' never Nothing once assigned, which Update_jour relies on when it calls
                        ' Replace.
                        .annee = dr.Item("annee").ToString
                        .mois = dr.Item("mois").ToString
                        .jour = dr.Item("jour").ToString
                        .AMJ = dr.Item("AMJ").ToString
                        .LeverJour = dr.Item("lever_jour").ToString
                        .CoucherJour = dr.Item("coucher_jour").ToString
                        .DureeJour = dr.Item("duree_jour_minutes").ToString
                        .hSoleilJour = dr.Item("soleil_jour_minutes").ToString
                        .JourSoleil = dr.Item("jour_ensoleille").ToString
                        .VentDom = dr.Item("vent_dom").ToString
                        .pluie = dr.Item("pluie").ToString
                        .Max_Raf = dr.Item("max_rafale").ToString
                        .H_Max_Raf = dr.Item("H_rafale").ToString
                        .vent = dr.Item("vent_moy").ToString


                        .Moy_T = dr.Item("Moy_T").ToString
                        .Max_T = dr.Item("Max_T").ToString
                        .H_Max_T = dr.Item("H_Max_T").ToString
                        .Min_T = dr.Item("Min_T").ToString
                        .H_Min_T = dr.Item("H_Min_T").ToString

                        .N = dr.Item("N").ToString
                        .NNE = dr.Item("NNE").ToString
                        .NE = dr.Item("NE").ToString
                        .ENE = dr.Item("ENE").ToString
                        .E = dr.Item("E").ToString
                        .ESE = dr.Item("ESE").ToString
                        .SE = dr.Item("SE").ToString
                        .SSE = dr.Item("SSE").ToString
                        .S = dr.Item("S").ToString
                        .SSO = dr.Item("SSO").ToString
                        .SO = dr.Item("SO").ToString
                        .OSO = dr.Item("OSO").ToString
                        .O = dr.Item("O").ToString
                        .ONO = dr.Item("ONO").ToString
                        .NO = dr.Item("NO").ToString
                        .NNO = dr.Item("NNO").ToString

                        .UV_dose = dr.Item("UV_dose").ToString
                        .max_UV = dr.Item("UV_max").ToString
                        .UV_moy = dr.Item("UV_moy").ToString

                        .Energie_jour = dr.Item("energie_jour").ToString

                        .Solaravg_jour = dr.Item("solaravg_jour").ToString

                        .amplitude = dr.Item("amplitude").ToString

                        .h_Solar = dr.Item("h_solar").ToString
                        .h_UV = dr.Item("h_uv").ToString
                        .Max_Solar = dr.Item("max_solar").ToString

                    End With

                    ' Written right away, one statement per row; the Boolean result is ignored.
                    Update_jour(DataRecord_Jour(nr))

                Catch ex As Exception
                    ' Logs the failing row's error together with the SELECT text, then continues
                    ' with the next row.
                    log.Log("Erreur enregistrement noaa_jour !!!" & vbCr & sSQL & vbCr & ex.ToString)
                End Try
            End While
            dr.Close()
            ' Reached even when rows were logged as failures above.
            Return True
        Catch ex As Exception
        End Try

        ' Reached only through the empty outer Catch: a failing ExecuteReader or Read ends here
        ' with False and no log entry.
        Return False
    End Function
    ''' <summary>
    ''' Copies noaa_mois rows from db_L to db_D the same way as Lit_jour: same connection check,
    ''' same per-row logging and skipping, same silent outer Catch returning False, and True once
    ''' the loop ends.
    ''' </summary>
    Public Function Lit_mois() As Boolean
        ' Runs before D_last_tstamp_NOAAMois is copied into last_Tstamp, so the value it stores is
        ' the one the query uses.
        CopieDB.Get_last_NOAA_M()
        Dim last_Tstamp As String = D_last_tstamp_NOAAMois
        Dim nr As Integer = -1
        ' The >= pairs with the ON DUPLICATE KEY UPDATE in Update_mois, so the month at the stored
        ' timestamp is rewritten rather than rejected as a duplicate.
        Dim sSQL As String = "SELECT `Tstamp`, `Annee`, `Mois`, `Vent`, `Pluie`, `Max_Rafale`, `J_Max_Rafale`, `dir_dom`, `Moy_tmax`, `Moy_tmin`, `Moy_T`, `Max_T`, `J_Max_T`, `Min_T`, `J_Min_T`, `N`, `NNE`, `NE`, `ENE`, `E`, `ESE`, `SE`, `SSE`, `S`, `SSO`, `SO`, `OSO`, `O`, `ONO`, `NO`, `NNO`, `T0`, `T20`, `T30`, `T35`, `Tm0`, `Tm5`, `PJour`, `Pplus10`, `P1`, `Pluie_m1`, `P5`, `P10`, `V36`, `V50`, `UV_dose`, `Rad_moy_m2_heure`, `Max_pluie`, `J_Max_Pluie`, `amplitude_max`, `j_amplitude_max`, `amplitude_min`, `j_amplitude_min`, `vent_max`, `j_vent_max`, `uv_max`, `j_uv`, `solar_max`, `j_solar`, `energie_mois_w_m2`  FROM `noaa_mois` where tstamp >= " & last_Tstamp & ";"
        If DBase.L_Connexion_DB = False Then Return False

        cmd = New Odbc.OdbcCommand(sSQL, db_L)
        Try
            Dim dr As Odbc.OdbcDataReader = cmd.ExecuteReader()
            While dr.Read()
                nr += 1
                ' Resized to the row count as in Lit_jour; with no rows, the array keeps its
                ' earlier contents.
                ReDim Preserve DataRecord_Mois(nr)
                DataRecord_Mois(nr) = Nothing
                'met les données dans la structure 
                Try
                    With DataRecord_Mois(nr)

                        ' Implicit ULong conversion; a NULL here throws, and only this row is
                        ' skipped.
                        .Tstamp = dr.Item("tstamp")
                        .annee = dr.Item("annee").ToString
                        .mois = dr.Item("mois").ToString
                        .pluie = dr.Item("pluie").ToString
                        .max_rafale = dr.Item("max_rafale").ToString
                        .J_max_rafale = dr.Item("j_max_rafale").ToString
                        .Dir_Dom = dr.Item("dir_dom").ToString

                        .vent = dr.Item("vent").ToString
                        .Moy_T = dr.Item("Moy_T").ToString
                        ' The reader matches column names without regard to case when no exact
                        ' match exists, so Moy_Tmax and j_Max_T find the columns selected as
                        ' Moy_tmax and J_Max_T.
                        .Moy_tmax = dr.Item("Moy_Tmax").ToString
                        .Moy_tmin = dr.Item("Moy_Tmin").ToString
                        .Max_T = dr.Item("Max_T").ToString
                        .J_Max_T = dr.Item("j_Max_T").ToString
                        .Min_T = dr.Item("Min_T").ToString
                        .J_Min_T = dr.Item("j_Min_T").ToString

                        .N = dr.Item("N").ToString
                        .NNE = dr.Item("NNE").ToString
                        .NE = dr.Item("NE").ToString
                        .ENE = dr.Item("ENE").ToString
                        .E = dr.Item("E").ToString
                        .ESE = dr.Item("ESE").ToString
                        .SE = dr.Item("SE").ToString
                        .SSE = dr.Item("SSE").ToString
                        .S = dr.Item("S").ToString
                        .SSO = dr.Item("SSO").ToString
                        .SO = dr.Item("SO").ToString
                        .OSO = dr.Item("OSO").ToString
                        .O = dr.Item("O").ToString
                        .ONO = dr.Item("ONO").ToString
                        .NO = dr.Item("NO").ToString
                        .NNO = dr.Item("NNO").ToString

                        .T0 = dr.Item("T0").ToString
                        .T20 = dr.Item("T20").ToString
                        .T30 = dr.Item("T30").ToString
                        .T35 = dr.Item("T35").ToString
                        .Tm0 = dr.Item("Tm0").ToString
                        .Tm5 = dr.Item("Tm5").ToString
                        .PJour = dr.Item("PJour").ToString
                        .Pplus10 = dr.Item("Pplus10").ToString
                        .P1 = dr.Item("P1").ToString
                        .Pluie_m1 = dr.Item("Pluie_m1").ToString
                        .P5 = dr.Item("P5").ToString
                        .P10 = dr.Item("P10").ToString
                        .V36 = dr.Item("V36").ToString
                        .V50 = dr.Item("V50").ToString
                        .UV_dose = dr.Item("UV_dose").ToString
                        ' The source column Rad_moy_m2_heure lands in Rad; Update_mois writes it
                        ' back to the same column.
                        .Rad = dr.Item("Rad_moy_m2_heure").ToString


                        .Max_pluie = dr.Item("max_pluie").ToString
                        .J_Max_Pluie = dr.Item("j_max_pluie").ToString
                        .amplitude_max = dr.Item("amplitude_max").ToString
                        .j_amplitude_max = dr.Item("j_amplitude_max").ToString
                        .amplitude_min = dr.Item("amplitude_min").ToString
                        .j_amplitude_min = dr.Item("j_amplitude_min").ToString


                        ' vent_max and j_vent_max go to max_vent and j_max_vent; Update_mois maps
                        ' them back by these names.
                        .max_vent = dr.Item("vent_max").ToString
                        .j_max_vent = dr.Item("j_vent_max").ToString
                        .energie_mois = dr.Item("energie_mois_w_m2").ToString


                        ' uv_max goes to max_uv, not to the UV_max field, which stays Nothing.
                        .max_uv = dr.Item("uv_max").ToString
                        .j_max_uv = dr.Item("j_uv").ToString


                        .max_solar = dr.Item("solar_max").ToString
                        .j_max_solar = dr.Item("j_solar").ToString

                    End With

                    ' One statement per month row; its result is not checked.
                    Update_mois(DataRecord_Mois(nr))

                Catch ex As Exception
                    ' Logs the error with the SELECT text and continues with the next row.
                    log.Log("Erreur enregistrement noaa_mois !!!" & vbCr & sSQL & vbCr & ex.ToString)
                End Try
            End While
            dr.Close()
            Return True
        Catch ex As Exception
        End Try
        ' Only the empty outer Catch leads here.
        Return False
    End Function

    ''' <summary>
    ''' Copies alldata rows from db_L to db_D. It returns False if the source connection cannot be
    ''' opened, or, after logging, if the query or reader fails. Rows that fail to convert are
    ''' logged and skipped, and the function still returns True at the end.
    ''' </summary>
    Public Function Lit_alldata() As Boolean

        ' Fills D_last_tstamp_alldata before it is copied into last_Tstamp below.
        CopieDB.Get_last_alldata()
        Dim last_Tstamp As String = D_last_tstamp_alldata
        Dim nr As Integer = -1
        ' Uses > rather than the >= of the summary tables, so the row at the stored timestamp is
        ' not read again; this pairs with the plain INSERT in Update_alldata, which has no ON
        ' DUPLICATE KEY UPDATE.
        Dim sSQL As String = "SELECT `DateTime`, `T`, `Tmax`, `Tmin`, `H`, `D`, `W`, `G`, `B`, `RR`, `R`, `P`, `S`, `UV`, `A`, `tstamp`  FROM `alldata`  where tstamp > " & last_Tstamp & ";"

        If DBase.L_Connexion_DB = False Then Return False


        cmd = New Odbc.OdbcCommand(sSQL, db_L)

        Try
            Dim dr As Odbc.OdbcDataReader = cmd.ExecuteReader()
            While dr.Read()
                nr += 1
                ' Same one-row-at-a-time growth as the other readers; each resize copies the
                ' elements already read.
                ReDim Preserve Alldata_record(nr)
                Alldata_record(nr) = Nothing
                Try
                    With Alldata_record(nr)
                        ' Kept as text but not used by Update_alldata, which takes the date from
                        ' tstamp.
                        .alldata_Date = dr.Item("datetime").ToString
                        .T = dr.Item("T").ToString
                        .Tmax = dr.Item("tmax").ToString
                        .Tmin = dr.Item("tmin").ToString
                        .H = dr.Item("h").ToString
                        .D = dr.Item("d").ToString
                        .W = dr.Item("w").ToString
                        .G = dr.Item("g").ToString
                        .B = dr.Item("b").ToString
                        .RR = dr.Item("rr").ToString
                        .R = dr.Item("r").ToString
                        .P = dr.Item("p").ToString
                        .S = dr.Item("s").ToString
                        .UV = dr.Item("uv").ToString
                        .A = dr.Item("a").ToString
                        ' Read last; a conversion failure here leaves the text fields above set,
                        ' but the row is skipped before Update_alldata.
                        .tstamp = dr.Item("tstamp")

                    End With

                    ' Result not checked; Update_alldata logs its own failures.
                    Update_alldata(Alldata_record(nr))

                Catch ex As Exception
                    log.Log("Erreur enregistrement alldata !!!" & vbCr & sSQL & vbCr & ex.ToString)
                End Try
            End While
            dr.Close()
            Return True
        Catch ex As Exception
            ' Unlike Lit_jour and Lit_mois, a failing query or reader is logged here before False
            ' is returned.
            log.Log("Erreur enregistrement alldata !!!" & vbCr & sSQL & vbCr & ex.ToString)
        End Try
        Return False

    End Function
    ''' <summary>
    ''' Copies raw readings from the table named by L_table into data. A row that fails to convert
    ''' stops the whole read with False and leaves the rows already written in place. A failing
    ''' write does not stop it, since Update_data handles its own errors.
    ''' </summary>
    Public Function Lit_data() As Boolean

        ' Sets D_last_tstamp_data, the lower bound read next.
        CopieDB.Get_last_data()
        Dim last_Tstamp As String = D_last_tstamp_data
        Dim nr As Integer = -1
        ' The source table comes from L_table, so the same SELECT serves whichever table that
        ' variable names, while the target in Update_data is always data. The > bound keeps the
        ' row at the stored timestamp out, matching the plain INSERT in Update_data.
        Dim sSQL As String = " Select `tstamp`, " &
            " `recdateUTC`, " &
            " `recdateTZ`, " &
            " `archiveInterval`, " &
            " `winddir`, " &
            " `windspeed`, " &
            " `windgust`, " &
            " `indoorhumidity`, " &
            " `outdoorhumidity`, " &
            " `indoortemperature`, " &
            " `outdoortemperature`, " &
            " `hioutdoortemperature`, " &
            " `lowoutdoortemperature`, " &
            " `barometricpressure`, " &
            " `evapotranspiration`, " &
            " `uvindex`, " &
            " `solarradiation`, " &
            " `windchill`, " &
            " `indoorheatindex`, " &
            " `outdoorheatindex`, " &
            " `dewpoint`, " &
            " `frostpoint`, " &
            " `sealevelpressure`, " &
            " `barometer3H`, " &
            " `pressurealtitude`, " &
            " `cloudbase`, " &
            " `airdensity`, " &
            " `virtualtemperature`, " &
            " `vaporpressure`, " &
            " `windrun`, " &
            " `windrundaily`, " &
            " `windrunmonthly`, " &
            " `windrunyearly`, " &
            " `moonphase`, " &
            " `daily_ET`, " &
            " `daily_UV`, " &
            " `daily_SolarRad`, " &
            " `instantrain`, " &
            " `rain_hourly`, " &
            " `rain_daily`, " &
            " `last24hrrain`, " &
            " `rain_monthly`, " &
            " `rain_yearly`, " &
            " `rain_total`, " &
            " `rainrate`, " &
            " `hiuv`, " &
            " `hisolarrad`, " &
            " `hiTHSW`, " &
            " `lowTHSW`, " &
            " `hiTHW`, " &
            " `lowTHW`, " &
            " `degdaysheating`, " &
            " `degdayscooling`, " &
            " `degdaysheatingdaily`, " &
            " `degdayscoolingdaily`, " &
            " `degdaysheatingmonthly`, " &
            " `degdayscoolingmonthly`, " &
            " `degdaysheatingyearly`, " &
            " `degdayscoolingyearly`, " &
            " `ch1temperature`, " &
            " `ch1humidity`, " &
            " `ch2temperature`, " &
            " `ch2humidity`, " &
            " `ch3temperature`, " &
            " `ch3humidity`, " &
            " `soil1temperature`, " &
            " `soil1moisture`, " &
            " `leaf1Wetness`, " &
            " `soil2temperature`, " &
            " `soil2moisture`, " &
            " `leaf2Wetness`, " &
            " `soil3temperature`, " &
            " `soil3moisture`, " &
            " `leaf3Wetness`, " &
            " `soil4temperature`, " &
            " `soil4moisture`, " &
            " `leaf4Wetness`, " &
            " amj " &
                 " FROM " & L_table & " " &
                 " where tstamp > " & last_Tstamp & ";"

        ' Opens the source connection only when it is closed, and ignores the result of the
        ' attempt; if the connection stays closed, ExecuteReader throws, and the outer Catch logs
        ' it and returns False.
        If db_L.State = ConnectionState.Closed Then
            DBase.L_Connexion_DB()
        End If

        cmd = New Odbc.OdbcCommand(sSQL, db_L)
        Try
            Dim dr As Odbc.OdbcDataReader = cmd.ExecuteReader()
            While dr.Read()
                nr += 1
                ' Resized per row as in the other readers; an empty read leaves the previous rows
                ' in place.
                ReDim Preserve Data_record(nr)

                ' Clears the new slot to defaults before filling it.
                Data_record(nr) = Nothing
                'met les données dans la structure 
                Try
                    With Data_record(nr)

                        ' A NULL or non-numeric tstamp throws here and, through the inner Catch,
                        ' ends the whole read.
                        .tstamp = dr.Item("tstamp")

                        .recdateUTC = dr.Item("recdateutc").ToString
                        .recdateTZ = dr.Item("recdateTZ").ToString

                        .archiveInterval = dr.Item("archiveInterval").ToString
                        .winddir = dr.Item("winddir").ToString
                        .windspeed = dr.Item("windspeed").ToString
                        .windgust = dr.Item("windgust").ToString
                        .indoorhumidity = dr.Item("indoorhumidity").ToString
                        .outdoorhumidity = dr.Item("outdoorhumidity").ToString
                        .indoortemperature = dr.Item("indoortemperature").ToString
                        .outdoortemperature = dr.Item("outdoortemperature").ToString
                        .hioutdoortemperature = dr.Item("hioutdoortemperature").ToString
                        .lowoutdoortemperature = dr.Item("lowoutdoortemperature").ToString
                        .barometricpressure = dr.Item("barometricpressure").ToString
                        .evapotranspiration = dr.Item("evapotranspiration").ToString
                        .uvindex = dr.Item("uvindex").ToString
                        .solarradiation = dr.Item("solarradiation").ToString
                        .windchill = dr.Item("windchill").ToString
                        .indoorheatindex = dr.Item("indoorheatindex").ToString
                        .outdoorheatindex = dr.Item("outdoorheatindex").ToString
                        .dewpoint = dr.Item("dewpoint").ToString
                        .frostpoint = dr.Item("frostpoint").ToString
                        .sealevelpressure = dr.Item("sealevelpressure").ToString
                        .barometer3H = dr.Item("barometer3H").ToString
                        .pressurealtitude = dr.Item("pressurealtitude").ToString
                        .cloudbase = dr.Item("cloudbase").ToString
                        .airdensity = dr.Item("airdensity").ToString
                        .virtualtemperature = dr.Item("virtualtemperature").ToString
                        .vaporpressure = dr.Item("vaporpressure").ToString
                        .windrun = dr.Item("windrun").ToString
                        .windrundaily = dr.Item("windrundaily").ToString
                        .windrunmonthly = dr.Item("windrunmonthly").ToString
                        .windrunyearly = dr.Item("windrunyearly").ToString
                        .moonphase = dr.Item("moonphase").ToString
                        .daily_ET = dr.Item("daily_ET").ToString
                        .daily_UV = dr.Item("daily_UV").ToString
                        .daily_SolarRad = dr.Item("daily_SolarRad").ToString
                        .instantrain = dr.Item("instantrain").ToString
                        .rain_hourly = dr.Item("rain_hourly").ToString
                        .rain_daily = dr.Item("rain_daily").ToString
                        .last24hrrain = dr.Item("last24hrrain").ToString
                        .rain_monthly = dr.Item("rain_monthly").ToString
                        .rain_yearly = dr.Item("rain_yearly").ToString
                        .rain_total = dr.Item("rain_total").ToString
                        .rainrate = dr.Item("rainrate").ToString
                        .hiuv = dr.Item("hiuv").ToString
                        .hisolarrad = dr.Item("hisolarrad").ToString
                        .hiTHSW = dr.Item("hiTHSW").ToString
                        .lowTHSW = dr.Item("lowTHSW").ToString
                        .hiTHW = dr.Item("hiTHW").ToString
                        .lowTHW = dr.Item("lowTHW").ToString
                        .degdaysheating = dr.Item("degdaysheating").ToString
                        .degdayscooling = dr.Item("degdayscooling").ToString
                        .degdaysheatingdaily = dr.Item("degdaysheatingdaily").ToString
                        .degdayscoolingdaily = dr.Item("degdayscoolingdaily").ToString
                        .degdaysheatingmonthly = dr.Item("degdaysheatingmonthly").ToString
                        .degdayscoolingmonthly = dr.Item("degdayscoolingmonthly").ToString
                        .degdaysheatingyearly = dr.Item("degdaysheatingyearly").ToString
                        .degdayscoolingyearly = dr.Item("degdayscoolingyearly").ToString
                        .ch1temperature = dr.Item("ch1temperature").ToString
                        .ch1humidity = dr.Item("ch1humidity").ToString
                        .ch2temperature = dr.Item("ch2temperature").ToString
                        .ch2humidity = dr.Item("ch2humidity").ToString
                        .ch3temperature = dr.Item("ch3temperature").ToString
                        .ch3humidity = dr.Item("ch3humidity").ToString
                        .soil1temperature = dr.Item("soil1temperature").ToString
                        .soil1moisture = dr.Item("soil1moisture").ToString
                        .leaf1Wetness = dr.Item("leaf1Wetness").ToString
                        .soil2temperature = dr.Item("soil2temperature").ToString
                        .soil2moisture = dr.Item("soil2moisture").ToString
                        .leaf2Wetness = dr.Item("leaf2Wetness").ToString
                        .soil3temperature = dr.Item("soil3temperature").ToString
                        .soil3moisture = dr.Item("soil3moisture").ToString
                        .leaf3Wetness = dr.Item("leaf3Wetness").ToString
                        .soil4temperature = dr.Item("soil4temperature").ToString
                        .soil4moisture = dr.Item("soil4moisture").ToString
                        .leaf4Wetness = dr.Item("leaf4Wetness").ToString
                        .AMJ = dr.Item("amj").ToString

                    End With


                    ' Update_data is a Sub that catches and logs its own errors, so nothing thrown
                    ' by the write reaches the Catch below; that Catch only sees failures while
                    ' this row's columns are read.
                    Update_data(Data_record(nr))

                Catch ex As Exception
                    ' The reader is closed before returning False, so rows after the failing one
                    ' are left for a later call.
                    log.Log("Erreur enregistrement data !!!" & vbCr & sSQL & vbCr & ex.ToString)
                    dr.Close()
                    Return False
                End Try

            End While
            ' Normal end: close the reader and report success.
            dr.Close()
            Return True
        Catch ex As Exception
            ' Logs a failing query or reader together with the SELECT text.
            log.Log("Erreur enregistrement data !!!" & vbCr & sSQL & vbCr & ex.ToString)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Copies minimaxi rows from db_L to db_D with an upsert per row. A row that fails while its
    ''' columns are read stops the read with False; a failing write is only logged inside
    ''' Update_minimaxi. Returns True once the reader has been drained and closed.
    ''' </summary>
    Public Function Lit_minimaxi() As Boolean
        ' Sets D_last_tstamp_Minimaxi before it is read into last_TStamp.
        CopieDB.Get_last_minimaxi()
        Dim last_TStamp As String = D_last_tstamp_Minimaxi
        ' Unlike Lit_data, this reader gives up at once with False if the source connection cannot
        ' be opened, before building the query.
        If DBase.L_Connexion_DB = False Then
            Return False
        End If

        ' The >= re-reads the row at the stored timestamp, which Update_minimaxi's ON DUPLICATE
        ' KEY UPDATE overwrites. Columns are fetched by name below, so the order of this list need
        ' not match the structure.
        Dim sSQL As String = "Select `tstamp`, " &
             " `recdateTZ`, " &
             " `recdateUTC`, " &
             "`Annee`, `Mois`, `Jour`, " &
             " `ventdom`, " &
             " `t_out_mini`, " &
             " `TStamp_t_out_mini`, " &
             " `recdateTZ_t_out_mini`, " &
             " `t_out_maxi`, " &
             " `TStamp_t_out_maxi`, " &
             " `recdateTZ_t_out_maxi`, " &
             " `h_out_mini`, " &
             " `TStamp_h_out_mini`, " &
             " `recdateTZ_h_out_mini`, " &
             " `h_out_maxi`, " &
             " `TStamp_h_out_maxi`, " &
             " `recdateTZ_h_out_maxi`, " &
             " `chill_mini`, " &
             " `TStamp_chill_mini`, " &
             " `recdateTZ_chill_mini`, " &
             " `dew_mini`, " &
             " `TStamp_dew_mini`, " &
             " `recdateTZ_dew_mini`, " &
             " `dew_maxi`, " &
             " `TStamp_dew_maxi`, " &
             " `recdateTZ_dew_maxi`, " &
             " `bar_mini`, " &
             " `TStamp_bar_mini`, " &
             " `recdateTZ_bar_mini`, " &
             " `bar_maxi`, " &
             " `TStamp_bar_maxi`, " &
             " `recdateTZ_bar_maxi`, " &
             " `Gust_maxi`, " &
             " `TStamp_Gust_maxi`, " &
             " `recdateTZ_Gust_maxi`, " &
             " `UV_maxi`, " &
             " `TStamp_UV_maxi`, " &
             " `recdateTZ_UV_maxi`, " &
             " `SolarRad_maxi`, " &
             " `TStamp_SolarRad_maxi`, " &
             " `recdateTZ_SolarRad_maxi`, " &
             " `Rain_jour`, " &
             " `t_out_moy`, " &
             " `h_out_moy`, " &
             " `dew_moy`, " &
             " `UV_moy`, " &
             " `bar_moy`, " &
             " `vent_moy`, " &
             " `UV_Dose_jour`, " &
             " `solarrad_moy`, " &
             " `daily_energy`, " &
             " `ET_jour`, " &
             " `DegdayHeat_Jour`, " &
             " `DegdayCool_Jour`, " &
             " `WindRun_Jour` " &
                 "FROM `minimaxi`  " &
                 " where tstamp >= " & last_TStamp & ";"

        ' Starts at -1 so the first row goes to index 0.
        Dim nr As Integer = -1
        ' Replaces the array with one default element so rows from an earlier call never remain;
        ' with no rows returned, that single default element is what stays.
        Minimaxi_record = New _Minimaxi_record(0) {}

        ' Repeats the closed-connection check just before the command is built; the result of this
        ' second open attempt is not checked.
        If db_L.State = ConnectionState.Closed Then
            DBase.L_Connexion_DB()
        End If

        cmd = New Odbc.OdbcCommand(sSQL, db_L)
        Try
            Dim dr As Odbc.OdbcDataReader = cmd.ExecuteReader()

            While dr.Read()
                nr += 1
                ReDim Preserve Minimaxi_record(nr)
                Minimaxi_record(nr) = Nothing
                'met les données dans la structure 
                Try
                    With Minimaxi_record(nr)

                        ' Implicit ULong conversion; a NULL tstamp here ends the whole read
                        ' through the inner Catch.
                        .tstamp = dr.Item("tstamp")
                        .recdateTZ = dr.Item("recdateTZ").ToString
                        .recdateUTC = dr.Item("recdateutc").ToString
                        .annee = dr.Item("annee").ToString
                        .mois = dr.Item("mois").ToString
                        .jour = dr.Item("jour").ToString

                        .ventdom = dr.Item("ventdom").ToString

                        .t_out_mini = dr.Item("t_out_mini").ToString
                        ' The TStamp_ companion of each extreme is read as text, not converted
                        ' like tstamp, so a NULL stays "" and becomes NULL through SqlValue.
                        .TStamp_t_out_mini = dr.Item("Tstamp_t_out_mini").ToString
                        .recdateTZ_t_out_mini = dr.Item("recdateTZ_t_out_mini").ToString

                        .t_out_maxi = dr.Item("t_out_maxi").ToString
                        .TStamp_t_out_maxi = dr.Item("Tstamp_t_out_maxi").ToString
                        .recdateTZ_t_out_maxi = dr.Item("recdateTZ_t_out_maxi").ToString

                        .h_out_mini = dr.Item("h_out_mini").ToString
                        .TStamp_h_out_mini = dr.Item("Tstamp_h_out_mini").ToString
                        .recdateTZ_h_out_mini = dr.Item("recdateTZ_h_out_mini").ToString

                        .h_out_maxi = dr.Item("h_out_maxi").ToString
                        .TStamp_h_out_maxi = dr.Item("Tstamp_h_out_maxi").ToString
                        .recdateTZ_h_out_maxi = dr.Item("recdateTZ_h_out_maxi").ToString

                        .chill_mini = dr.Item("chill_mini").ToString
                        .TStamp_chill_mini = dr.Item("Tstamp_chill_mini").ToString
                        .recdateTZ_chill_mini = dr.Item("recdateTZ_chill_mini").ToString

                        .dew_mini = dr.Item("dew_mini").ToString
                        .TStamp_dew_mini = dr.Item("Tstamp_dew_mini").ToString
                        .recdateTZ_dew_mini = dr.Item("recdateTZ_dew_mini").ToString

                        .dew_maxi = dr.Item("dew_maxi").ToString
                        .TStamp_dew_maxi = dr.Item("Tstamp_dew_maxi").ToString
                        .recdateTZ_dew_maxi = dr.Item("recdateTZ_dew_maxi").ToString

                        .bar_mini = dr.Item("bar_mini").ToString
                        .TStamp_bar_mini = dr.Item("Tstamp_bar_mini").ToString
                        .recdateTZ_bar_mini = dr.Item("recdateTZ_bar_mini").ToString

                        .bar_maxi = dr.Item("bar_maxi").ToString
                        .TStamp_bar_maxi = dr.Item("Tstamp_bar_maxi").ToString
                        .recdateTZ_bar_maxi = dr.Item("recdateTZ_bar_maxi").ToString

                        .Gust_maxi = dr.Item("Gust_maxi").ToString
                        .TStamp_Gust_maxi = dr.Item("Tstamp_Gust_maxi").ToString
                        .recdateTZ_Gust_maxi = dr.Item("recdateTZ_Gust_maxi").ToString

                        .UV_maxi = dr.Item("UV_maxi").ToString
                        .TStamp_UV_maxi = dr.Item("Tstamp_UV_maxi").ToString
                        .recdateTZ_UV_maxi = dr.Item("recdateTZ_UV_maxi").ToString

                        .SolarRad_maxi = dr.Item("SolarRad_maxi").ToString
                        .TStamp_SolarRad_maxi = dr.Item("Tstamp_SolarRad_maxi").ToString
                        .recdateTZ_SolarRad_maxi = dr.Item("recdateTZ_SolarRad_maxi").ToString

                        .Rain_jour = dr.Item("Rain_jour").ToString
                        .t_out_moy = dr.Item("t_out_moy").ToString
                        .h_out_moy = dr.Item("h_out_moy").ToString
                        .dew_moy = dr.Item("dew_moy").ToString

                        .bar_moy = dr.Item("bar_moy").ToString
                        .UV_moy = dr.Item("uv_moy").ToString
                        .vent_moy = dr.Item("vent_moy").ToString
                        .UV_Dose_jour = dr.Item("UV_Dose_jour").ToString
                        ' The SolarRad_moy column is stored in daily_solarrad.
                        .daily_solarrad = dr.Item("SolarRad_moy").ToString
                        ' The daily_energy column is stored in Energie_jour.
                        .Energie_jour = dr.Item("daily_energy").ToString
                        .ET_jour = dr.Item("ET_jour").ToString
                        .DegdayHeat_Jour = dr.Item("DegdayHeat_Jour").ToString
                        .DegdayCool_Jour = dr.Item("DegdayCool_Jour").ToString
                        .WindRun_Jour = dr.Item("WindRun_Jour").ToString


                    End With

                    ' Update_minimaxi logs a rejected row and returns False. The flag is not
                    ' checked here, and the loop continues.
                    Update_minimaxi(Minimaxi_record(nr))

                Catch ex As Exception
                    ' Logs the row failure with the SELECT text; the reader is then closed and the
                    ' read ends with False, so later rows wait for another call.
                    log.Log("Erreur enregistrement minimaxi !!!" & vbCr & sSQL & vbCr & ex.ToString)
                    ff = "a"
                    dr.Close()
                    Return False
                End Try
            End While
            ' Forces a collection after the loop, before the reader is closed.
            GC.Collect()

            dr.Close()

        Catch ex As Exception
            ' A failing query or reader is logged and reported as False.
            log.Log("Erreur enregistrement minimaxi !!!" & vbCr & sSQL & vbCr & ex.ToString)
            Return False
        End Try
        ' Reached after a normal end of the loop, including when no row came back.
        Return True
    End Function
    ''' <summary>
    ''' Writes one noaa_jour row into db_D. It inserts the row or, when the insert hits an existing
    ''' key, updates every column except Tstamp with the same values. It returns False and logs the
    ''' statement when building or running it fails, for instance when a field used here is still
    ''' Nothing.
    ''' </summary>
    Public Function Update_jour(ByVal dr_jour As _Datarecord_Jour) As Boolean
        ' Reopens the destination connection only when it is closed; the result of the attempt is
        ' not checked, so a connection that stays closed makes ExecuteNonQuery throw into the
        ' Catch.
        If db_D.State = ConnectionState.Closed Then
            DBase.D_Connexion_DB()
        End If

        ' Declared outside the Try so the Catch can log whatever text was built, even an empty one
        ' if building failed.
        Dim sSQL As String = ""
        Try

            ' Every value, Tstamp included, is written as a quoted literal, and numeric fields
            ' swap the decimal comma for a dot first: a Max_T of "12,5" becomes '12.5'. An empty
            ' field becomes '' rather than NULL. Columns and values pair by position, so the two
            ' lists must keep the same order.
            sSQL = " INSERT INTO noaa_jour (" &
            "Tstamp," &
            "Annee," &
            "Mois," &
            "Jour," &
            "AMJ," &
            "Lever_jour," &
            "coucher_jour," &
            "duree_jour_minutes," &
            "soleil_jour_minutes," &
            "jour_ensoleille," &
            "vent_dom," &
            "Pluie," &
            "Max_Rafale," &
            "H_Rafale," &
            "Vent_Moy," &
            "Moy_T," &
            "Max_T," &
            "H_Max_T," &
            "Min_T," &
            "H_Min_T," &
            "N," &
            "NNE," &
            "NE," &
            "ENE," &
            "E," &
            "ESE," &
            "SE," &
            "SSE," &
            "S," &
             "SSO," &
             "SO," &
             "OSO," &
             "O," &
             "ONO," &
             "NO," &
             "NNO," &
            "UV_dose," &
            "UV_Max," &
            "UV_Moy," &
            "Solaravg_jour," &
            "energie_jour," &
            "amplitude," &
            "h_solar ," &
            "h_uv ," &
            "max_solar ) VALUES " &
            " ('" &
            dr_jour.Tstamp & "','" &
            dr_jour.annee & "','" &
            dr_jour.mois & "','" &
            dr_jour.jour & "','" &
            dr_jour.AMJ & "','" &
            dr_jour.LeverJour & "','" &
            dr_jour.CoucherJour & "','" &
            dr_jour.DureeJour.Replace(",", ".") & "','" &
            dr_jour.hSoleilJour.Replace(",", ".") & "','" &
            dr_jour.JourSoleil.Replace(",", ".") & "','" &
            dr_jour.VentDom & "','" &
            dr_jour.pluie.Replace(",", ".") & "','" &
            dr_jour.Max_Raf.Replace(",", ".") & "','" &
            dr_jour.H_Max_Raf & "','" &
            dr_jour.vent.Replace(",", ".") & "','" &
            dr_jour.Moy_T.Replace(",", ".") & "','" &
            dr_jour.Max_T.Replace(",", ".") & "','" &
            dr_jour.H_Max_T & "','" &
            dr_jour.Min_T.Replace(",", ".") & "','" &
            dr_jour.H_Min_T & "','" &
            dr_jour.N.Replace(",", ".") & "','" &
            dr_jour.NNE.Replace(",", ".") & "','" &
            dr_jour.NE.Replace(",", ".") & "','" &
            dr_jour.ENE.Replace(",", ".") & "','" &
            dr_jour.E.Replace(",", ".") & "','" &
            dr_jour.ESE.Replace(",", ".") & "','" &
            dr_jour.SE.Replace(",", ".") & "','" &
            dr_jour.SSE.Replace(",", ".") & "','" &
            dr_jour.S.Replace(",", ".") & "','" &
            dr_jour.SSO.Replace(",", ".") & "','" &
            dr_jour.SO.Replace(",", ".") & "','" &
            dr_jour.OSO.Replace(",", ".") & "','" &
            dr_jour.O.Replace(",", ".") & "','" &
            dr_jour.ONO.Replace(",", ".") & "','" &
            dr_jour.NO.Replace(",", ".") & "','" &
            dr_jour.NNO.Replace(",", ".") & "','" &
            dr_jour.UV_dose.Replace(",", ".") & "','" &
            dr_jour.max_UV.Replace(",", ".") & "','" &
            dr_jour.UV_moy.Replace(",", ".") & "','" &
            dr_jour.Solaravg_jour.Replace(",", ".") & "','" &
            dr_jour.Energie_jour.Replace(",", ".") & "','" &
            dr_jour.amplitude.Replace(",", ".") & "','" &
            dr_jour.h_Solar.Replace(",", ".") & "','" &
            dr_jour.h_UV.Replace(",", ".") & "','" &
            dr_jour.Max_Solar.Replace(",", ".") & "') On DUPLICATE KEY UPDATE " &
            "Annee= '" & dr_jour.annee & "'," &
            "Mois= '" & dr_jour.mois & "'," &
            "Jour= '" & dr_jour.jour & "'," &
            "AMJ= '" & dr_jour.AMJ & "'," &
            "Lever_jour= '" & dr_jour.LeverJour & "'," &
            "coucher_jour= '" & dr_jour.CoucherJour & "'," &
            "duree_jour_minutes= '" & dr_jour.DureeJour.Replace(",", ".") & "'," &
            "soleil_jour_minutes= '" & dr_jour.hSoleilJour.Replace(",", ".") & "'," &
            "jour_ensoleille= '" & dr_jour.JourSoleil.Replace(",", ".") & "'," &
            "vent_dom= '" & dr_jour.VentDom & "'," &
            "Pluie= '" & dr_jour.pluie.Replace(",", ".") & "'," &
            "Max_Rafale= '" & dr_jour.Max_Raf.Replace(",", ".") & "'," &
            "H_Rafale= '" & dr_jour.H_Max_Raf & "'," &
            "Vent_Moy= '" & dr_jour.vent.Replace(",", ".") & "'," &
            "Moy_T= '" & dr_jour.Moy_T.Replace(",", ".") & "'," &
            "Max_T= '" & dr_jour.Max_T.Replace(",", ".") & "'," &
            "H_Max_T= '" & dr_jour.H_Max_T & "'," &
            "Min_T= '" & dr_jour.Min_T.Replace(",", ".") & "'," &
            "H_Min_T= '" & dr_jour.H_Min_T & "'," &
            "N= '" & dr_jour.N.Replace(",", ".") & "'," &
            "NNE= '" & dr_jour.NNE.Replace(",", ".") & "'," &
            "NE= '" & dr_jour.NE.Replace(",", ".") & "'," &
            "ENE= '" & dr_jour.ENE.Replace(",", ".") & "'," &
            "E= '" & dr_jour.E.Replace(",", ".") & "'," &
            "ESE= '" & dr_jour.ESE.Replace(",", ".") & "'," &
            "SE= '" & dr_jour.SE.Replace(",", ".") & "'," &
            "SSE= '" & dr_jour.SSE.Replace(",", ".") & "'," &
            "S= '" & dr_jour.S.Replace(",", ".") & "'," &
            "SSO= '" & dr_jour.SSO.Replace(",", ".") & "'," &
            "SO= '" & dr_jour.SO.Replace(",", ".") & "'," &
            "OSO= '" & dr_jour.OSO.Replace(",", ".") & "'," &
            "O= '" & dr_jour.O.Replace(",", ".") & "'," &
            "ONO= '" & dr_jour.ONO.Replace(",", ".") & "'," &
            "NO= '" & dr_jour.NO.Replace(",", ".") & "'," &
            "NNO= '" & dr_jour.NNO.Replace(",", ".") & "'," &
            "UV_dose= '" & dr_jour.UV_dose.Replace(",", ".") & "'," &
            "UV_Max= '" & dr_jour.max_UV.Replace(",", ".") & "'," &
            "UV_Moy= '" & dr_jour.UV_moy.Replace(",", ".") & "'," &
            "Solaravg_jour= '" & dr_jour.Solaravg_jour.Replace(",", ".") & "'," &
            "energie_jour= '" & dr_jour.Energie_jour.Replace(",", ".") & "'," &
            "amplitude= '" & dr_jour.amplitude.Replace(",", ".") & "'," &
            "h_solar= '" & dr_jour.h_Solar & "'," &
            "h_uv= '" & dr_jour.h_UV & "'," &
            "max_solar= '" & dr_jour.Max_Solar.Replace(",", ".") & "';"

            ' The finished statement passes through DBase.Encode before it reaches the driver, so
            ' any edit to the SQL text must come before this line.
            sSQL = DBase.Encode(sSQL)
            ' Runs on db_D, the destination, not on db_L, where Lit_jour's reader is open.
            cmd = New Odbc.OdbcCommand(sSQL, db_D)
            cmd.ExecuteNonQuery()
            ' A full collection after each statement, so a long read triggers one per row.
            GC.Collect()

        Catch ex As Exception
            ' The log entry carries the application's product version along with the statement and
            ' the exception.
            log.Log("Erreur MàJ noaa_jour !!!" & vbCr & Application.ProductVersion & vbCr & sSQL & vbCr & ex.ToString)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Writes one noaa_mois row into db_D as an insert that turns into an update of every column
    ''' but Tstamp when the key already exists. Returns False after logging on any failure, such as
    ''' a field that is still Nothing reaching Replace.
    ''' </summary>
    Public Function Update_mois(ByVal dr_mois As _Datarecord_Mois) As Boolean
        ' Same closed-only reconnect as Update_jour, with the result unchecked.
        If db_D.State = ConnectionState.Closed Then
            DBase.D_Connexion_DB()
        End If

        Dim sSQL As String = ""
        Try

            ' Tstamp goes in unquoted, as a number, while every other value is quoted. The column
            ' list is not in the SELECT's order (J_Max_Pluie follows Pluie, Tm5 precedes Tm0), so
            ' values pair with columns only by position: the fifth value, J_Max_Pluie, fills the
            ' fifth column. UV_Max takes max_uv and j_UV takes j_max_uv.
            sSQL = " INSERT INTO noaa_mois  (" &
            "Tstamp," &
            "Annee," &
            "Mois," &
            "Pluie," &
            "J_Max_Pluie," &
            "Vent," &
            "Max_Rafale," &
            "J_Max_Rafale," &
            "dir_dom," &
            "Moy_tmax," &
            "Moy_tmin," &
            "Moy_T," &
            "Max_T," &
            "J_Max_T," &
            "Min_T," &
            "J_Min_T," &
            "N," &
            "NNE," &
            "NE," &
            "ENE," &
            "E," &
            "ESE," &
            "SE," &
            "SSE," &
            "S," &
            "SSO," &
            "SO," &
            "OSO," &
            "O," &
            "ONO," &
            "NO," &
            "NNO," &
            "T0," &
            "T20," &
            "T30," &
            "T35," &
            "Tm5," &
            "Tm0," &
            "PJour," &
            "Pplus10," &
            "P1," &
            "Pluie_m1," &
            "P5," &
            "P10," &
            "V36," &
            "V50," &
            "UV_dose," &
            "UV_Max," &
            "Rad_moy_m2_heure," &
            "Max_pluie," &
            "amplitude_max," &
            "j_amplitude_max," &
            "amplitude_min," &
            "j_amplitude_min," &
            "vent_max," &
            "j_UV," &
            "solar_max," &
            "j_solar," &
            "j_vent_max," &
            "energie_mois_w_m2" &
            ") VALUES ( " &
            dr_mois.Tstamp & "," &
            "'" & dr_mois.annee & "'," &
            "'" & dr_mois.mois & "'," &
            "'" & dr_mois.pluie.Replace(",", ".") & "'," &
            "'" & dr_mois.J_Max_Pluie & "'," &
            "'" & dr_mois.vent.Replace(",", ".") & "'," &
            "'" & dr_mois.max_rafale.Replace(",", ".") & "'," &
            "'" & dr_mois.J_max_rafale & "'," &
            "'" & dr_mois.Dir_Dom & "'," &
            "'" & dr_mois.Moy_tmax.Replace(",", ".") & "'," &
            "'" & dr_mois.Moy_tmin.Replace(",", ".") & "'," &
            "'" & dr_mois.Moy_T.Replace(",", ".") & "'," &
            "'" & dr_mois.Max_T.Replace(",", ".") & "'," &
            "'" & dr_mois.J_Max_T & "'," &
            "'" & dr_mois.Min_T.Replace(",", ".") & "'," &
            "'" & dr_mois.J_Min_T & "'," &
            "'" & dr_mois.N.Replace(",", ".") & "'," &
            "'" & dr_mois.NNE.Replace(",", ".") & "'," &
            "'" & dr_mois.NE.Replace(",", ".") & "'," &
            "'" & dr_mois.ENE.Replace(",", ".") & "'," &
            "'" & dr_mois.E.Replace(",", ".") & "'," &
            "'" & dr_mois.ESE.Replace(",", ".") & "'," &
            "'" & dr_mois.SE.Replace(",", ".") & "'," &
            "'" & dr_mois.SSE.Replace(",", ".") & "'," &
            "'" & dr_mois.S.Replace(",", ".") & "'," &
            "'" & dr_mois.SSO.Replace(",", ".") & "'," &
            "'" & dr_mois.SO.Replace(",", ".") & "'," &
            "'" & dr_mois.OSO.Replace(",", ".") & "'," &
            "'" & dr_mois.O.Replace(",", ".") & "'," &
            "'" & dr_mois.ONO.Replace(",", ".") & "'," &
            "'" & dr_mois.NO.Replace(",", ".") & "'," &
            "'" & dr_mois.NNO.Replace(",", ".") & "'," &
            "'" & dr_mois.T0.Replace(",", ".") & "'," &
            "'" & dr_mois.T20.Replace(",", ".") & "'," &
            "'" & dr_mois.T30.Replace(",", ".") & "'," &
            "'" & dr_mois.T35.Replace(",", ".") & "'," &
            "'" & dr_mois.Tm5.Replace(",", ".") & "'," &
            "'" & dr_mois.Tm0.Replace(",", ".") & "'," &
            "'" & dr_mois.PJour.Replace(",", ".") & "'," &
            "'" & dr_mois.Pplus10.Replace(",", ".") & "'," &
            "'" & dr_mois.P1.Replace(",", ".") & "'," &
            "'" & dr_mois.Pluie_m1.Replace(",", ".") & "'," &
            "'" & dr_mois.P5.Replace(",", ".") & "'," &
            "'" & dr_mois.P10.Replace(",", ".") & "'," &
            "'" & dr_mois.V36.Replace(",", ".") & "'," &
            "'" & dr_mois.V50.Replace(",", ".") & "'," &
            "'" & dr_mois.UV_dose.Replace(",", ".") & "'," &
            "'" & dr_mois.max_uv.Replace(",", ".") & "'," &
            "'" & dr_mois.Rad.Replace(",", ".") & "'," &
            "'" & dr_mois.Max_pluie.Replace(",", ".") & "'," &
             "'" & dr_mois.amplitude_max.Replace(",", ".") & "'," &
             "'" & dr_mois.j_amplitude_max & "'," &
             "'" & dr_mois.amplitude_min.Replace(",", ".") & "'," &
             "'" & dr_mois.j_amplitude_min & "'," &
             "'" & dr_mois.max_vent.Replace(",", ".") & "'," &
             "'" & dr_mois.j_max_uv & "'," &
             "'" & dr_mois.max_solar.Replace(",", ".") & "'," &
             "'" & dr_mois.j_max_solar & "'," &
             "'" & dr_mois.j_max_vent & "'," &
             "'" & dr_mois.energie_mois.Replace(",", ".") & "'" &
             ") On DUPLICATE KEY UPDATE " &
             "Annee = '" & dr_mois.annee & "'," &
            "Mois = '" & dr_mois.mois & "'," &
            "Vent = '" & dr_mois.vent.Replace(",", ".") & "'," &
            "Pluie = '" & dr_mois.pluie.Replace(",", ".") & "'," &
            "Max_Rafale = '" & dr_mois.max_rafale.Replace(",", ".") & "'," &
            "j_Max_Rafale = '" & dr_mois.J_max_rafale & "'," &
            "dir_dom = '" & dr_mois.Dir_Dom & "'," &
            "Moy_Tmax = '" & dr_mois.Moy_tmax.Replace(",", ".") & "'," &
            "Moy_Tmin = '" & dr_mois.Moy_tmin.Replace(",", ".") & "'," &
            "Moy_T = '" & dr_mois.Moy_T.Replace(",", ".") & "'," &
            "max_T = '" & dr_mois.Max_T.Replace(",", ".") & "'," &
            "j_max_T = '" & dr_mois.J_Max_T & "'," &
            "min_T = '" & dr_mois.Min_T.Replace(",", ".") & "'," &
            "j_min_T = '" & dr_mois.J_Min_T & "'," &
            "N = '" & dr_mois.N.Replace(",", ".") & "'," &
            "NNE = '" & dr_mois.NNE.Replace(",", ".") & "'," &
            "NE = '" & dr_mois.NE.Replace(",", ".") & "'," &
            "ENE = '" & dr_mois.ENE.Replace(",", ".") & "'," &
            "E = '" & dr_mois.E.Replace(",", ".") & "'," &
            "ESE = '" & dr_mois.ESE.Replace(",", ".") & "'," &
            "SE = '" & dr_mois.SE.Replace(",", ".") & "'," &
            "SSE = '" & dr_mois.SSE.Replace(",", ".") & "'," &
            "S = '" & dr_mois.S.Replace(",", ".") & "'," &
            "SSO = '" & dr_mois.SSO.Replace(",", ".") & "'," &
            "SO = '" & dr_mois.SO.Replace(",", ".") & "'," &
            "OSO =' " & dr_mois.OSO.Replace(",", ".") & "'," &
            "O = '" & dr_mois.O.Replace(",", ".") & "'," &
            "ONO = '" & dr_mois.ONO.Replace(",", ".") & "'," &
            "NO = '" & dr_mois.NO.Replace(",", ".") & "'," &
            "NNO = '" & dr_mois.NNO.Replace(",", ".") & "'," &
            "T0 = '" & dr_mois.T0.Replace(",", ".") & "'," &
            "T20 = '" & dr_mois.T20.Replace(",", ".") & "'," &
            "T30 = '" & dr_mois.T30.Replace(",", ".") & "'," &
            "T35 = '" & dr_mois.T35.Replace(",", ".") & "'," &
            "Tm0 = '" & dr_mois.Tm0.Replace(",", ".") & "'," &
            "Tm5 = '" & dr_mois.Tm5.Replace(",", ".") & "'," &
            "PJour = '" & dr_mois.PJour.Replace(",", ".") & "'," &
            "Pplus10 = '" & dr_mois.Pplus10.Replace(",", ".") & "'," &
            "P1 = '" & dr_mois.P1.Replace(",", ".") & "'," &
            "Pluie_m1 = '" & dr_mois.Pluie_m1.Replace(",", ".") & "'," &
            "P5 = '" & dr_mois.P5.Replace(",", ".") & "'," &
            "P10 = '" & dr_mois.P10.Replace(",", ".") & "'," &
            "v36 = '" & dr_mois.V36.Replace(",", ".") & "'," &
            "V50 = '" & dr_mois.V50.Replace(",", ".") & "'," &
            "UV_dose= '" & dr_mois.UV_dose.Replace(",", ".") & "'," &
            "UV_max= '" & dr_mois.max_uv.Replace(",", ".") & "'," &
            "Rad_moy_m2_heure= '" & dr_mois.Rad.Replace(",", ".") & "'," &
            "Amplitude_max = '" & dr_mois.amplitude_max.Replace(",", ".") & "'," &
            "j_Amplitude_max = '" & dr_mois.j_amplitude_max & "'," &
            "Amplitude_min = '" & dr_mois.amplitude_min.Replace(",", ".") & "'," &
            "j_Amplitude_min = '" & dr_mois.j_amplitude_min & "'," &
            "max_pluie = '" & dr_mois.Max_pluie.Replace(",", ".") & "'," &
            "j_max_pluie = '" & dr_mois.J_Max_Pluie & "'," &
            "vent_max = '" & dr_mois.max_vent.Replace(",", ".") & "'," &
            "j_uv = '" & dr_mois.j_max_uv & "'," &
            "solar_max = '" & dr_mois.max_solar.Replace(",", ".") & "'," &
            "j_solar = '" & dr_mois.j_max_solar & "'," &
            "j_vent_max = '" & dr_mois.j_max_vent & "'," &
            "energie_mois_w_m2 = '" & dr_mois.energie_mois.Replace(",", ".") & "';"

            ' Encoded, then executed on db_D, as in Update_jour.
            sSQL = DBase.Encode(sSQL)
            cmd = New Odbc.OdbcCommand(sSQL, db_D)
            cmd.ExecuteNonQuery()
            GC.Collect()

        Catch ex As Exception
            ' Logs with the product version; the caller ignores the False.
            log.Log("Erreur MàJ noaa_mois !!!" & vbCr & Application.ProductVersion & vbCr & sSQL & vbCr & ex.ToString)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' A value for the SQL text: NULL for an empty value, which is how ToString gives a NULL
    ''' column, and the value quoted otherwise.
    ''' </summary>
    Private Function SqlValue(ByVal valeur As String) As String
        ' For example, "" becomes NULL and "12.5" becomes '12.5'. Callers swap commas before
        ' calling, and "" stays "" through that swap, so this test still sees it.
        If valeur = "" Then Return "NULL"
        Return "'" & valeur & "'"
    End Function
    ''' <summary>
    ''' Writes one alldata row into db_D with a plain INSERT that has no duplicate clause, and
    ''' returns False after logging when the statement fails.
    ''' </summary>
    Public Function Update_alldata(ByVal All_R As _alldata_record) As Boolean

        ' Reconnects only when closed; the result of the attempt is not checked.
        If db_D.State = ConnectionState.Closed Then
            DBase.D_Connexion_DB()
        End If
        Dim sSQL As String = ""
        Try
            ' The values go through SqlValue after the comma swap, so a NULL column stays NULL.
            ' The datetime column is rebuilt from tstamp with from_unixtime,
            ' which counts seconds since the Unix epoch in the server session's time zone. The
            ' source DateTime text kept in alldata_Date is not part of this statement.
            sSQL = "INSERT INTO alldata (datetime,T,Tmax,Tmin, H,D, W,G,B,RR,R,P,S,UV,A,Tstamp  ) VALUES " &
                "( from_unixtime(" & All_R.tstamp & ")," &
                "" & SqlValue(All_R.T.Replace(",", ".")) & "," & SqlValue(All_R.Tmax.Replace(",", ".")) & "," & SqlValue(All_R.Tmin.Replace(",", ".")) & "," &
                "" & SqlValue(All_R.H.Replace(",", ".")) & "," & SqlValue(All_R.D.Replace(",", ".")) & "," & SqlValue(All_R.W.Replace(",", ".")) & "," & SqlValue(All_R.G.Replace(",", ".")) & "," &
                "" & SqlValue(All_R.B.Replace(",", ".")) & "," & SqlValue(All_R.RR.Replace(",", ".")) & "," & SqlValue(All_R.R.Replace(",", ".")) & "," & SqlValue(All_R.P.Replace(",", ".")) & "," &
                "" & SqlValue(All_R.S.Replace(",", ".")) & "," & SqlValue(All_R.UV.Replace(",", ".")) & "," & SqlValue(All_R.A.Replace(",", ".")) & "," & All_R.tstamp &
                ")"

            ' Passed through DBase.Encode and run on db_D.
            sSQL = DBase.Encode(sSQL)
            cmd = New Odbc.OdbcCommand(sSQL, db_D)
            cmd.ExecuteNonQuery()
            GC.Collect()

        Catch ex As Exception
            ' Logs the failing statement and exception; unlike the noaa writers, it leaves out the
            ' product version.
            log.Log("Erreur MàJ alldata !!!" & vbCr & sSQL & vbCr & ex.ToString)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Writes one minimaxi row into db_D, updating every column but tstamp when the insert meets an
    ''' existing key, and returns False after logging when the statement fails.
    ''' </summary>
    Public Function Update_minimaxi(ByVal Minmax_R As _Minimaxi_record) As Boolean

        ' Reconnects only when closed; the result of the attempt is not checked.
        If db_D.State = ConnectionState.Closed Then
            DBase.D_Connexion_DB()
        End If
        Dim sSQL As String = ""
        Try
            ' Every value but tstamp goes through SqlValue, so a date-time read as text stays one
            ' literal and a NULL column stays NULL. As in Update_mois, columns and values are
            ' matched by position, so keep both lists in the same order.
            sSQL = "   INSERT INTO minimaxi ( " &
                      "tstamp , " &
                        "recdateTZ , " &
                        "recdateUTC ," &
                        "annee , " &
                        "mois, " &
                        "jour, " &
                        "ventdom , " &
                        "t_out_mini , " &
                        "TStamp_t_out_mini , " &
                        "recdateTZ_t_out_mini , " &
                        "t_out_maxi , " &
                        "TStamp_t_out_maxi , " &
                        "recdateTZ_t_out_maxi , " &
                        "h_out_mini , " &
                        "TStamp_h_out_mini , " &
                        "recdateTZ_h_out_mini , " &
                        "h_out_maxi , " &
                        "TStamp_h_out_maxi , " &
                        "recdateTZ_h_out_maxi , " &
                        "chill_mini , " &
                        "TStamp_chill_mini , " &
                        "recdateTZ_chill_mini , " &
                        "dew_mini , " &
                        "TStamp_dew_mini , " &
                        "recdateTZ_dew_mini , " &
                        "dew_maxi , " &
                        "TStamp_dew_maxi , " &
                        "recdateTZ_dew_maxi , " &
                        "bar_mini , " &
                        "TStamp_bar_mini , " &
                        "recdateTZ_bar_mini , " &
                        "bar_maxi , " &
                        "TStamp_bar_maxi , " &
                        "recdateTZ_bar_maxi , " &
                        "Gust_maxi , " &
                        "TStamp_Gust_maxi , " &
                        "recdateTZ_Gust_maxi , " &
                        "UV_maxi , " &
                        "TStamp_UV_maxi , " &
                        "recdateTZ_UV_maxi , " &
                        "SolarRad_maxi , " &
                        "TStamp_SolarRad_maxi , " &
                        "recdateTZ_SolarRad_maxi , " &
                        "Rain_jour , " &
                        "t_out_moy , " &
                        "h_out_moy , " &
                        "dew_moy , " &
                        "UV_moy , " &
                        "bar_moy , " &
                        "vent_moy , " &
                        "UV_Dose_jour , " &
                        "SolarRad_moy , " &
                        "daily_energy , " &
                        "ET_jour , " &
                        "DegdayHeat_Jour , " &
                        "DegdayCool_Jour , " &
                        "WindRun_Jour " &
                    " ) values (" &
                       "" & Minmax_R.tstamp & "," & SqlValue(Minmax_R.recdateTZ) & "," & SqlValue(Minmax_R.recdateUTC) & "," & SqlValue(Minmax_R.annee) & "," & SqlValue(Minmax_R.mois) & "," & SqlValue(Minmax_R.jour) & "," & SqlValue(Minmax_R.ventdom) & "," & SqlValue(Minmax_R.t_out_mini.Replace(",", ".")) & "," & SqlValue(Minmax_R.TStamp_t_out_mini) & "," & SqlValue(Minmax_R.recdateTZ_t_out_mini) & "," & SqlValue(Minmax_R.t_out_maxi.Replace(",", ".")) & "," & SqlValue(Minmax_R.TStamp_t_out_maxi) & "," & SqlValue(Minmax_R.recdateTZ_t_out_maxi) & "," & SqlValue(Minmax_R.h_out_mini.Replace(",", ".")) & "," & SqlValue(Minmax_R.TStamp_h_out_mini) & "," & SqlValue(Minmax_R.recdateTZ_h_out_mini) & "," & SqlValue(Minmax_R.h_out_maxi.Replace(",", ".")) & "," & SqlValue(Minmax_R.TStamp_h_out_maxi) & "," & SqlValue(Minmax_R.recdateTZ_h_out_maxi) & "," & SqlValue(Minmax_R.chill_mini.Replace(",", ".")) & "," & SqlValue(Minmax_R.TStamp_chill_mini) & "," & SqlValue(Minmax_R.recdateTZ_chill_mini) & "," & SqlValue(Minmax_R.dew_mini.Replace(",", ".")) & "," & SqlValue(Minmax_R.TStamp_dew_mini) & "," & SqlValue(Minmax_R.recdateTZ_dew_mini) & "," & SqlValue(Minmax_R.dew_maxi.Replace(",", ".")) & "," & SqlValue(Minmax_R.TStamp_dew_maxi) & "," & SqlValue(Minmax_R.recdateTZ_dew_maxi) & "," & SqlValue(Minmax_R.bar_mini.Replace(",", ".")) & "," & SqlValue(Minmax_R.TStamp_bar_mini) & "," & SqlValue(Minmax_R.recdateTZ_bar_mini) & "," & SqlValue(Minmax_R.bar_maxi.Replace(",", ".")) & "," & SqlValue(Minmax_R.TStamp_bar_maxi) & "," & SqlValue(Minmax_R.recdateTZ_bar_maxi) & "," & SqlValue(Minmax_R.Gust_maxi.Replace(",", ".")) & "," & SqlValue(Minmax_R.TStamp_Gust_maxi) & "," & SqlValue(Minmax_R.recdateTZ_Gust_maxi) & "," & SqlValue(Minmax_R.UV_maxi.Replace(",", ".")) & "," & SqlValue(Minmax_R.TStamp_UV_maxi) & "," & SqlValue(Minmax_R.recdateTZ_UV_maxi) & "," & SqlValue(Minmax_R.SolarRad_maxi.Replace(",", ".")) & "," & SqlValue(Minmax_R.TStamp_SolarRad_maxi) & "," & SqlValue(Minmax_R.recdateTZ_SolarRad_maxi) & "," & SqlValue(Minmax_R.Rain_jour.Replace(",", ".")) & "," & SqlValue(Minmax_R.t_out_moy.Replace(",", ".")) & "," & SqlValue(Minmax_R.h_out_moy.Replace(",", ".")) & "," & SqlValue(Minmax_R.dew_moy.Replace(",", ".")) & "," & SqlValue(Minmax_R.UV_moy.Replace(",", ".")) & "," & SqlValue(Minmax_R.bar_moy.Replace(",", ".")) & "," & SqlValue(Minmax_R.vent_moy.Replace(",", ".")) & "," & SqlValue(Minmax_R.UV_Dose_jour.Replace(",", ".")) & "," & SqlValue(Minmax_R.daily_solarrad.Replace(",", ".")) & "," & SqlValue(Minmax_R.Energie_jour.Replace(",", ".")) & "," & SqlValue(Minmax_R.ET_jour.Replace(",", ".")) & "," & SqlValue(Minmax_R.DegdayHeat_Jour.Replace(",", ".")) & "," & SqlValue(Minmax_R.DegdayCool_Jour.Replace(",", ".")) & "," & SqlValue(Minmax_R.WindRun_Jour.Replace(",", ".")) &
                        ")" &
                        " On DUPLICATE KEY UPDATE " &
                        "recdateTZ = " & SqlValue(Minmax_R.recdateTZ) & "," &
                        "recdateutc = " & SqlValue(Minmax_R.recdateUTC) & "," &
                        "annee = " & SqlValue(Minmax_R.annee) & "," &
                        "mois= " & SqlValue(Minmax_R.mois) & "," &
                        "jour = " & SqlValue(Minmax_R.jour) & "," &
                        "ventdom = " & SqlValue(Minmax_R.ventdom) & "," &
                        "t_out_mini = " & SqlValue(Minmax_R.t_out_mini.Replace(",", ".")) & "," &
                        "tstamp_t_out_mini = " & SqlValue(Minmax_R.TStamp_t_out_mini) & "," &
                        "recdateTZ_t_out_mini = " & SqlValue(Minmax_R.recdateTZ_t_out_mini) & "," &
                        "t_out_maxi = " & SqlValue(Minmax_R.t_out_maxi.Replace(",", ".")) & "," &
                        "TStamp_t_out_maxi = " & SqlValue(Minmax_R.TStamp_t_out_maxi) & "," &
                        "recdateTZ_t_out_maxi = " & SqlValue(Minmax_R.recdateTZ_t_out_maxi) & "," &
                        "h_out_mini = " & SqlValue(Minmax_R.h_out_mini.Replace(",", ".")) & "," &
                        "TStamp_h_out_mini = " & SqlValue(Minmax_R.TStamp_h_out_mini) & "," &
                        "recdateTZ_h_out_mini = " & SqlValue(Minmax_R.recdateTZ_h_out_mini) & "," &
                        "h_out_maxi = " & SqlValue(Minmax_R.h_out_maxi.Replace(",", ".")) & "," &
                        "TStamp_h_out_maxi = " & SqlValue(Minmax_R.TStamp_h_out_maxi) & "," &
                        "recdateTZ_h_out_maxi = " & SqlValue(Minmax_R.recdateTZ_h_out_maxi) & "," &
                        "chill_mini = " & SqlValue(Minmax_R.chill_mini.Replace(",", ".")) & "," &
                        "TStamp_chill_mini = " & SqlValue(Minmax_R.TStamp_chill_mini) & "," &
                        "recdateTZ_chill_mini = " & SqlValue(Minmax_R.recdateTZ_chill_mini) & "," &
                        "dew_mini = " & SqlValue(Minmax_R.dew_mini.Replace(",", ".")) & "," &
                        "TStamp_dew_mini = " & SqlValue(Minmax_R.TStamp_dew_mini) & "," &
                        "recdateTZ_dew_mini = " & SqlValue(Minmax_R.recdateTZ_dew_mini) & "," &
                        "dew_maxi = " & SqlValue(Minmax_R.dew_maxi.Replace(",", ".")) & "," &
                        "TStamp_dew_maxi = " & SqlValue(Minmax_R.TStamp_dew_maxi) & "," &
                        "recdateTZ_dew_maxi = " & SqlValue(Minmax_R.recdateTZ_dew_maxi) & "," &
                        "bar_mini = " & SqlValue(Minmax_R.bar_mini.Replace(",", ".")) & "," &
                        "TStamp_bar_mini = " & SqlValue(Minmax_R.TStamp_bar_mini) & "," &
                        "recdateTZ_bar_mini = " & SqlValue(Minmax_R.recdateTZ_bar_mini) & "," &
                        "bar_maxi = " & SqlValue(Minmax_R.bar_maxi.Replace(",", ".")) & "," &
                        "TStamp_bar_maxi = " & SqlValue(Minmax_R.TStamp_bar_maxi) & "," &
                        "recdateTZ_bar_maxi = " & SqlValue(Minmax_R.recdateTZ_bar_maxi) & "," &
                        "Gust_maxi = " & SqlValue(Minmax_R.Gust_maxi.Replace(",", ".")) & "," &
                        "TStamp_Gust_maxi = " & SqlValue(Minmax_R.TStamp_Gust_maxi) & "," &
                        "recdateTZ_Gust_maxi = " & SqlValue(Minmax_R.recdateTZ_Gust_maxi) & "," &
                        "UV_maxi = " & SqlValue(Minmax_R.UV_maxi.Replace(",", ".")) & "," &
                        "TStamp_UV_maxi = " & SqlValue(Minmax_R.TStamp_UV_maxi) & "," &
                        "recdateTZ_UV_maxi = " & SqlValue(Minmax_R.recdateTZ_UV_maxi) & "," &
                        "SolarRad_maxi = " & SqlValue(Minmax_R.SolarRad_maxi.Replace(",", ".")) & "," &
                        "TStamp_SolarRad_maxi = " & SqlValue(Minmax_R.TStamp_SolarRad_maxi) & "," &
                        "recdateTZ_SolarRad_maxi = " & SqlValue(Minmax_R.recdateTZ_SolarRad_maxi) & "," &
                        "Rain_jour = " & SqlValue(Minmax_R.Rain_jour.Replace(",", ".")) & "," &
                        "t_out_moy = " & SqlValue(Minmax_R.t_out_moy.Replace(",", ".")) & "," &
                        "h_out_moy = " & SqlValue(Minmax_R.h_out_moy.Replace(",", ".")) & "," &
                        "dew_moy = " & SqlValue(Minmax_R.dew_moy.Replace(",", ".")) & "," &
                        "UV_moy = " & SqlValue(Minmax_R.UV_moy.Replace(",", ".")) & "," &
                        "bar_moy = " & SqlValue(Minmax_R.bar_moy.Replace(",", ".")) & "," &
                        "vent_moy = " & SqlValue(Minmax_R.vent_moy.Replace(",", ".")) & "," &
                        "UV_Dose_jour = " & SqlValue(Minmax_R.UV_Dose_jour.Replace(",", ".")) & "," &
                        "Solarrad_moy = " & SqlValue(Minmax_R.daily_solarrad.Replace(",", ".")) & "," &
                        "daily_energy = " & SqlValue(Minmax_R.Energie_jour.Replace(",", ".")) & "," &
                        "ET_jour = " & SqlValue(Minmax_R.ET_jour.Replace(",", ".")) & "," &
                        "DegdayHeat_Jour = " & SqlValue(Minmax_R.DegdayHeat_Jour.Replace(",", ".")) & "," &
                        "DegdayCool_Jour = " & SqlValue(Minmax_R.DegdayCool_Jour.Replace(",", ".")) & "," &
                        "WindRun_Jour = " & SqlValue(Minmax_R.WindRun_Jour.Replace(",", ".")) & ";"

            ' Encoded and executed on db_D.
            sSQL = DBase.Encode(sSQL)
            cmd = New Odbc.OdbcCommand(sSQL, db_D)
            cmd.ExecuteNonQuery()
            GC.Collect()
        Catch ex As Exception
            ' The statement and exception are logged, and False is returned to Lit_minimaxi.
            log.Log("Erreur MàJ minimaxi !!!" & vbCr & sSQL & vbCr & ex.ToString)
            Return False
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Writes one row into data with a plain INSERT. As a Sub, it reports nothing to Lit_data; any
    ''' failure, including a field that is still Nothing, is only logged here.
    ''' </summary>
    Public Sub Update_data(ByVal Data_R As _Data_record)

        ' Reconnects only when closed; the result of the attempt is not checked.
        If db_D.State = ConnectionState.Closed Then
            DBase.D_Connexion_DB()
        End If

        ' Declared outside the Try so the Catch can log the text built so far.
        Dim sSQL As String = ""
        Try
            ' Only this field gets a default: an empty leaf4Wetness is written as '0', while every
            ' other empty field goes in as ''. Data_R is a structure passed ByVal, so the change
            ' stays in this copy, and Data_record in the caller keeps "".
            If Data_R.leaf4Wetness = "" Then Data_R.leaf4Wetness = "0"

            ' Every value, tstamp included, is quoted, and numeric fields swap the decimal comma:
            ' a windspeed of "3,2" is written as '3.2'. recdateUTC, recdateTZ and AMJ go in
            ' without the swap. There is no ON DUPLICATE KEY UPDATE, matching the > bound in
            ' Lit_data.
            sSQL = " INSERT INTO data (" &
                        "tstamp," &
                        "recdateUTC," &
                        "recdateTZ," &
                        "archiveInterval," &
                        "winddir," &
                        "windspeed," &
                        "windgust," &
                        "indoorhumidity," &
                        "outdoorhumidity," &
                        "indoortemperature," &
                        "outdoortemperature," &
                        "hioutdoortemperature," &
                        "lowoutdoortemperature," &
                        "barometricpressure," &
                        "evapotranspiration," &
                        "uvindex," &
                        "solarradiation," &
                        "windchill," &
                        "indoorheatindex," &
                        "outdoorheatindex," &
                        "dewpoint," &
                        "frostpoint," &
                        "sealevelpressure," &
                        "barometer3H," &
                        "pressurealtitude," &
                        "cloudbase," &
                        "airdensity," &
                        "virtualtemperature," &
                        "vaporpressure," &
                        "windrun," &
                        "windrundaily," &
                        "windrunmonthly," &
                        "windrunyearly," &
                        "moonphase," &
                        "daily_ET," &
                        "daily_UV," &
                        "daily_SolarRad," &
                        "instantrain," &
                        "rain_hourly," &
                        "rain_daily," &
                        "last24hrrain," &
                        "rain_monthly," &
                        "rain_yearly," &
                        "rain_total," &
                        "rainrate," &
                        "hiuv," &
                        "hisolarrad," &
                        "hiTHSW," &
                        "lowTHSW," &
                        "hiTHW," &
                        "lowTHW," &
                        "degdaysheating," &
                        "degdayscooling," &
                        "degdaysheatingdaily," &
                        "degdayscoolingdaily," &
                        "degdaysheatingmonthly," &
                        "degdayscoolingmonthly," &
                        "degdaysheatingyearly," &
                        "degdayscoolingyearly," &
                        "ch1temperature," &
                        "ch1humidity," &
                        "ch2temperature," &
                        "ch2humidity," &
                        "ch3temperature," &
                        "ch3humidity," &
                        "soil1temperature," &
                        "soil1moisture," &
                        "leaf1Wetness," &
                        "soil2temperature," &
                        "soil2moisture," &
                        "leaf2Wetness," &
                        "soil3temperature," &
                        "soil3moisture," &
                        "leaf3Wetness," &
                        "soil4temperature," &
                        "soil4moisture," &
                        "leaf4Wetness," &
                        "AMJ" &
                        ") VALUES (" &
                        "'" & Data_R.tstamp & "'," &
                        "'" & Data_R.recdateUTC & "'," &
                        "'" & Data_R.recdateTZ & "'," &
                        "'" & Data_R.archiveInterval.Replace(",", ".") & "'," &
                        "'" & Data_R.winddir.Replace(",", ".") & "'," &
                        "'" & Data_R.windspeed.Replace(",", ".") & "'," &
                        "'" & Data_R.windgust.Replace(",", ".") & "'," &
                        "'" & Data_R.indoorhumidity.Replace(",", ".") & "'," &
                        "'" & Data_R.outdoorhumidity.Replace(",", ".") & "'," &
                        "'" & Data_R.indoortemperature.Replace(",", ".") & "'," &
                        "'" & Data_R.outdoortemperature.Replace(",", ".") & "'," &
                        "'" & Data_R.hioutdoortemperature.Replace(",", ".") & "'," &
                        "'" & Data_R.lowoutdoortemperature.Replace(",", ".") & "'," &
                        "'" & Data_R.barometricpressure.Replace(",", ".") & "'," &
                        "'" & Data_R.evapotranspiration.Replace(",", ".") & "'," &
                        "'" & Data_R.uvindex.Replace(",", ".") & "'," &
                        "'" & Data_R.solarradiation.Replace(",", ".") & "'," &
                        "'" & Data_R.windchill.Replace(",", ".") & "'," &
                        "'" & Data_R.indoorheatindex.Replace(",", ".") & "'," &
                        "'" & Data_R.outdoorheatindex.Replace(",", ".") & "'," &
                        "'" & Data_R.dewpoint.Replace(",", ".") & "'," &
                        "'" & Data_R.frostpoint.Replace(",", ".") & "'," &
                        "'" & Data_R.sealevelpressure.Replace(",", ".") & "'," &
                        "'" & Data_R.barometer3H.Replace(",", ".") & "'," &
                        "'" & Data_R.pressurealtitude.Replace(",", ".") & "'," &
                        "'" & Data_R.cloudbase.Replace(",", ".") & "'," &
                        "'" & Data_R.airdensity.Replace(",", ".") & "'," &
                        "'" & Data_R.virtualtemperature.Replace(",", ".") & "'," &
                        "'" & Data_R.vaporpressure.Replace(",", ".") & "'," &
                        "'" & Data_R.windrun.Replace(",", ".") & "'," &
                        "'" & Data_R.windrundaily.Replace(",", ".") & "'," &
                        "'" & Data_R.windrunmonthly.Replace(",", ".") & "'," &
                        "'" & Data_R.windrunyearly.Replace(",", ".") & "'," &
                        "'" & Data_R.moonphase.Replace(",", ".") & "'," &
                        "'" & Data_R.daily_ET.Replace(",", ".") & "'," &
                        "'" & Data_R.daily_UV.Replace(",", ".") & "'," &
                        "'" & Data_R.daily_SolarRad.Replace(",", ".") & "'," &
                        "'" & Data_R.instantrain.Replace(",", ".") & "'," &
                        "'" & Data_R.rain_hourly.Replace(",", ".") & "'," &
                        "'" & Data_R.rain_daily.Replace(",", ".") & "'," &
                        "'" & Data_R.last24hrrain.Replace(",", ".") & "'," &
                        "'" & Data_R.rain_monthly.Replace(",", ".") & "'," &
                        "'" & Data_R.rain_yearly.Replace(",", ".") & "'," &
                        "'" & Data_R.rain_total.Replace(",", ".") & "'," &
                        "'" & Data_R.rainrate.Replace(",", ".") & "'," &
                        "'" & Data_R.hiuv.Replace(",", ".") & "'," &
                        "'" & Data_R.hisolarrad.Replace(",", ".") & "'," &
                        "'" & Data_R.hiTHSW.Replace(",", ".") & "'," &
                        "'" & Data_R.lowTHSW.Replace(",", ".") & "'," &
                        "'" & Data_R.hiTHW.Replace(",", ".") & "'," &
                        "'" & Data_R.lowTHW.Replace(",", ".") & "'," &
                        "'" & Data_R.degdaysheating.Replace(",", ".") & "'," &
                        "'" & Data_R.degdayscooling.Replace(",", ".") & "'," &
                        "'" & Data_R.degdaysheatingdaily.Replace(",", ".") & "'," &
                        "'" & Data_R.degdayscoolingdaily.Replace(",", ".") & "'," &
                        "'" & Data_R.degdaysheatingmonthly.Replace(",", ".") & "'," &
                        "'" & Data_R.degdayscoolingmonthly.Replace(",", ".") & "'," &
                        "'" & Data_R.degdaysheatingyearly.Replace(",", ".") & "'," &
                        "'" & Data_R.degdayscoolingyearly.Replace(",", ".") & "'," &
                        "'" & Data_R.ch1temperature.Replace(",", ".") & "'," &
                        "'" & Data_R.ch1humidity.Replace(",", ".") & "'," &
                        "'" & Data_R.ch2temperature.Replace(",", ".") & "'," &
                        "'" & Data_R.ch2humidity.Replace(",", ".") & "'," &
                        "'" & Data_R.ch3temperature.Replace(",", ".") & "'," &
                        "'" & Data_R.ch3humidity.Replace(",", ".") & "'," &
                        "'" & Data_R.soil1temperature.Replace(",", ".") & "'," &
                        "'" & Data_R.soil1moisture.Replace(",", ".") & "'," &
                        "'" & Data_R.leaf1Wetness.Replace(",", ".") & "'," &
                        "'" & Data_R.soil2temperature.Replace(",", ".") & "'," &
                        "'" & Data_R.soil2moisture.Replace(",", ".") & "'," &
                        "'" & Data_R.leaf2Wetness.Replace(",", ".") & "'," &
                        "'" & Data_R.soil3temperature.Replace(",", ".") & "'," &
                        "'" & Data_R.soil3moisture.Replace(",", ".") & "'," &
                        "'" & Data_R.leaf3Wetness.Replace(",", ".") & "'," &
                        "'" & Data_R.soil4temperature.Replace(",", ".") & "'," &
                        "'" & Data_R.soil4moisture.Replace(",", ".") & "'," &
                        "'" & Data_R.leaf4Wetness.Replace(",", ".") & "'," &
                        "'" & Data_R.AMJ & "'" &
                            " ); "


            ' Encoded and executed on db_D, the destination connection.
            sSQL = DBase.Encode(sSQL)
            cmd = New Odbc.OdbcCommand(sSQL, db_D)
            cmd.ExecuteNonQuery()
            GC.Collect()

        Catch ex As Exception
            ' Logs the statement and exception; the caller learns nothing of the failure.
            log.Log("Erreur MàJ data !!!" & vbCr & sSQL & vbCr & ex.ToString)

        End Try

    End Sub

End Module
