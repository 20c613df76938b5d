-- Stand-in for the weather station software's MySQL database, the source of the copy:
-- its five tables with the columns that the program reads, and a few rows each.
DROP TABLE IF EXISTS data, minimaxi, alldata, noaa_jour, noaa_mois;
CREATE TABLE data (tstamp bigint NOT NULL PRIMARY KEY, recdateUTC bigint DEFAULT 0, recdateTZ bigint DEFAULT 0,
archiveInterval tinyint DEFAULT 0,
winddir double DEFAULT 0, windspeed double DEFAULT 0, windgust double DEFAULT 0, indoorhumidity double 
DEFAULT 0, outdoorhumidity double DEFAULT 0, indoortemperature double DEFAULT 0, outdoortemperature double 
DEFAULT 0, hioutdoortemperature double DEFAULT 0, lowoutdoortemperature double DEFAULT 0, barometricpressure 
double DEFAULT 0, evapotranspiration double DEFAULT 0, uvindex double DEFAULT 0, solarradiation double 
DEFAULT 0, windchill double DEFAULT 0, indoorheatindex double DEFAULT 0, outdoorheatindex double DEFAULT 0, 
dewpoint double DEFAULT 0, frostpoint double DEFAULT 0, sealevelpressure double DEFAULT 0, barometer3H double 
DEFAULT 0, pressurealtitude double DEFAULT 0, cloudbase double DEFAULT 0, airdensity double DEFAULT 0, 
virtualtemperature double DEFAULT 0, vaporpressure double DEFAULT 0, windrun double DEFAULT 0, windrundaily 
double DEFAULT 0, windrunmonthly double DEFAULT 0, windrunyearly double DEFAULT 0, moonphase double DEFAULT 
0, daily_ET double DEFAULT 0, daily_UV double DEFAULT 0, daily_SolarRad double DEFAULT 0, instantrain double 
DEFAULT 0, rain_hourly double DEFAULT 0, rain_daily double DEFAULT 0, last24hrrain double DEFAULT 0, 
rain_monthly double DEFAULT 0, rain_yearly double DEFAULT 0, rain_total double DEFAULT 0, rainrate double 
DEFAULT 0, hiuv double DEFAULT 0, hisolarrad double DEFAULT 0, hiTHSW double DEFAULT 0, lowTHSW double 
DEFAULT 0, hiTHW double DEFAULT 0, lowTHW double DEFAULT 0, degdaysheating double DEFAULT 0, degdayscooling 
double DEFAULT 0, degdaysheatingdaily double DEFAULT 0, degdayscoolingdaily double DEFAULT 0, 
degdaysheatingmonthly double DEFAULT 0, degdayscoolingmonthly double DEFAULT 0, degdaysheatingyearly double 
DEFAULT 0, degdayscoolingyearly double DEFAULT 0, ch1temperature double DEFAULT 0, ch1humidity double DEFAULT 
0, ch2temperature double DEFAULT 0, ch2humidity double DEFAULT 0, ch3temperature double DEFAULT 0, 
ch3humidity double DEFAULT 0, soil1temperature double DEFAULT 0, soil1moisture double DEFAULT 0, leaf1Wetness 
double DEFAULT 0, soil2temperature double DEFAULT 0, soil2moisture double DEFAULT 0, leaf2Wetness double 
DEFAULT 0, soil3temperature double DEFAULT 0, soil3moisture double DEFAULT 0, leaf3Wetness double DEFAULT 0, 
soil4temperature double DEFAULT 0, soil4moisture double DEFAULT 0, leaf4Wetness double DEFAULT 0, AMJ double 
DEFAULT 0
);
CREATE TABLE minimaxi (tstamp bigint NOT NULL PRIMARY KEY, recdateTZ bigint DEFAULT 0, recdateUTC bigint DEFAULT 0,
annee varchar(4) NOT NULL, mois varchar(2) NOT NULL, jour varchar(2) NOT NULL, ventdom varchar(3) NOT NULL,
t_out_mini double DEFAULT 0, TStamp_t_out_mini double DEFAULT 0, recdateTZ_t_out_mini double DEFAULT 0, 
t_out_maxi double DEFAULT 0, TStamp_t_out_maxi double DEFAULT 0, recdateTZ_t_out_maxi double DEFAULT 0, 
h_out_mini double DEFAULT 0, TStamp_h_out_mini double DEFAULT 0, recdateTZ_h_out_mini double DEFAULT 0, 
h_out_maxi double DEFAULT 0, TStamp_h_out_maxi double DEFAULT 0, recdateTZ_h_out_maxi double DEFAULT 0, 
chill_mini double DEFAULT 0, TStamp_chill_mini double DEFAULT 0, recdateTZ_chill_mini double DEFAULT 0, 
dew_mini double DEFAULT 0, TStamp_dew_mini double DEFAULT 0, recdateTZ_dew_mini double DEFAULT 0, dew_maxi 
double DEFAULT 0, TStamp_dew_maxi double DEFAULT 0, recdateTZ_dew_maxi double DEFAULT 0, bar_mini double 
DEFAULT 0, TStamp_bar_mini double DEFAULT 0, recdateTZ_bar_mini double DEFAULT 0, bar_maxi double DEFAULT 0, 
TStamp_bar_maxi double DEFAULT 0, recdateTZ_bar_maxi double DEFAULT 0, Gust_maxi double DEFAULT 0, 
TStamp_Gust_maxi double DEFAULT 0, recdateTZ_Gust_maxi double DEFAULT 0, UV_maxi double DEFAULT 0, 
TStamp_UV_maxi double DEFAULT 0, recdateTZ_UV_maxi double DEFAULT 0, SolarRad_maxi double DEFAULT 0, 
TStamp_SolarRad_maxi double DEFAULT 0, recdateTZ_SolarRad_maxi double DEFAULT 0, Rain_jour double DEFAULT 0, 
t_out_moy double DEFAULT 0, h_out_moy double DEFAULT 0, dew_moy double DEFAULT 0, UV_moy double DEFAULT 0, 
bar_moy double DEFAULT 0, vent_moy double DEFAULT 0, UV_Dose_jour double DEFAULT 0, solarrad_moy double 
DEFAULT 0, daily_energy double DEFAULT 0, ET_jour double DEFAULT 0, DegdayHeat_Jour double DEFAULT 0, 
DegdayCool_Jour double DEFAULT 0, WindRun_Jour double DEFAULT 0
);
CREATE TABLE alldata (DateTime datetime NOT NULL,
T double DEFAULT 0, Tmax double DEFAULT 0, Tmin double DEFAULT 0, H double DEFAULT 0, D double DEFAULT 0, W 
double DEFAULT 0, G double DEFAULT 0, B double DEFAULT 0, RR double DEFAULT 0, R double DEFAULT 0, P double 
DEFAULT 0, S double DEFAULT 0, UV double DEFAULT 0, A double DEFAULT 0,
tstamp bigint NOT NULL PRIMARY KEY);
CREATE TABLE noaa_jour (Tstamp bigint NOT NULL PRIMARY KEY, Annee varchar(4) NOT NULL, Mois varchar(2) NOT NULL,
Jour varchar(2) NOT NULL, AMJ char(8) NOT NULL,
Lever_jour varchar(5) DEFAULT '', coucher_jour varchar(5) DEFAULT '', duree_jour_minutes double DEFAULT 0, 
soleil_jour_minutes double DEFAULT 0, jour_ensoleille double DEFAULT 0, vent_dom varchar(5) DEFAULT '', Pluie 
double DEFAULT 0, Max_Rafale double DEFAULT 0, H_Rafale varchar(5) DEFAULT '', Vent_Moy double DEFAULT 0, 
Moy_T double DEFAULT 0, Max_T double DEFAULT 0, H_Max_T varchar(5) DEFAULT '', Min_T double DEFAULT 0, 
H_Min_T varchar(5) DEFAULT '', N double DEFAULT 0, NNE double DEFAULT 0, NE double DEFAULT 0, ENE double 
DEFAULT 0, E double DEFAULT 0, ESE double DEFAULT 0, SE double DEFAULT 0, SSE double DEFAULT 0, S double 
DEFAULT 0, SSO double DEFAULT 0, SO double DEFAULT 0, OSO double DEFAULT 0, O double DEFAULT 0, ONO double 
DEFAULT 0, NO double DEFAULT 0, NNO double DEFAULT 0, UV_dose double DEFAULT 0, UV_Max double DEFAULT 0, 
UV_Moy double DEFAULT 0, Solaravg_jour double DEFAULT 0, energie_jour double DEFAULT 0, amplitude double 
DEFAULT 0, H_UV varchar(5) DEFAULT '', Max_Solar double DEFAULT 0, H_Solar varchar(5) DEFAULT '');
CREATE TABLE noaa_mois (Tstamp bigint NOT NULL PRIMARY KEY, Annee varchar(4) NOT NULL, Mois varchar(2) NOT NULL,
Pluie double DEFAULT 0, J_Max_Pluie varchar(5) DEFAULT '', Vent double DEFAULT 0, Max_Rafale double DEFAULT 
0, J_Max_Rafale varchar(5) DEFAULT '', dir_dom varchar(5) DEFAULT '', Moy_tmax double DEFAULT 0, Moy_tmin 
double DEFAULT 0, Moy_T double DEFAULT 0, Max_T double DEFAULT 0, J_Max_T varchar(5) DEFAULT '', Min_T double 
DEFAULT 0, J_Min_T varchar(5) DEFAULT '', N double DEFAULT 0, NNE double DEFAULT 0, NE double DEFAULT 0, ENE 
double DEFAULT 0, E double DEFAULT 0, ESE double DEFAULT 0, SE double DEFAULT 0, SSE double DEFAULT 0, S 
double DEFAULT 0, SSO double DEFAULT 0, SO double DEFAULT 0, OSO double DEFAULT 0, O double DEFAULT 0, ONO 
double DEFAULT 0, NO double DEFAULT 0, NNO double DEFAULT 0, T0 double DEFAULT 0, T20 double DEFAULT 0, T30 
double DEFAULT 0, T35 double DEFAULT 0, Tm5 double DEFAULT 0, Tm0 double DEFAULT 0, PJour double DEFAULT 0, 
Pplus10 double DEFAULT 0, P1 double DEFAULT 0, Pluie_m1 double DEFAULT 0, P5 double DEFAULT 0, P10 double 
DEFAULT 0, V36 double DEFAULT 0, V50 double DEFAULT 0, UV_dose double DEFAULT 0, Rad_moy_m2_heure double 
DEFAULT 0, Max_pluie double DEFAULT 0, amplitude_max double DEFAULT 0, j_amplitude_max double DEFAULT 0, 
amplitude_min double DEFAULT 0, j_amplitude_min double DEFAULT 0, vent_max double DEFAULT 0, j_vent_max 
double DEFAULT 0, energie_mois_w_m2 double DEFAULT 0, UV_Max double DEFAULT 0, j_UV varchar(5) DEFAULT '', 
Solar_max double DEFAULT 0, j_Solar varchar(5) DEFAULT '');
INSERT INTO data (tstamp, recdateUTC, recdateTZ, archiveInterval, outdoortemperature, outdoorhumidity, barometricpressure, AMJ) VALUES
(1700000000, 202311142213, 202311142313, 5, 11.2, 81, 1012.4, 20231114),
(1700000300, 202311142218, 202311142318, 5, 11.0, 82, 1012.3, 20231114),
(1700000600, 202311142223, 202311142323, 5, 10.9, 83, 1012.1, 20231114);
INSERT INTO minimaxi (tstamp, recdateTZ, recdateUTC, annee, mois, jour, ventdom, t_out_mini, t_out_maxi, Rain_jour) VALUES
(1699913100, 202311132345, 202311132245, '2023', '11', '13', 'SO', 6.1, 14.8, 2.4),
(1699999500, 202311142345, 202311142245, '2023', '11', '14', 'NNE', 7.3, 15.2, 0.6);
INSERT INTO alldata (tstamp, DateTime, T, Tmax, Tmin, H, B) VALUES
(1700000000, '2023-11-14 22:13:20', 11.2, 11.4, 11.1, 81, 1012.4),
(1700000300, '2023-11-14 22:18:20', 11.0, 11.2, 10.9, 82, 1012.3),
(1700000600, '2023-11-14 22:23:20', 10.9, 11.0, 10.8, 83, 1012.1);
INSERT INTO noaa_jour (Tstamp, Annee, Mois, Jour, AMJ, Lever_jour, coucher_jour, vent_dom, Pluie, Moy_T, Max_T, Min_T) VALUES
(1699913100, '2023', '11', '13', '20231113', '07:52', '17:12', 'SO', 2.4, 10.2, 14.8, 6.1),
(1699999500, '2023', '11', '14', '20231114', '07:53', '17:11', 'NNE', 0.6, 11.0, 15.2, 7.3);
INSERT INTO noaa_mois (Tstamp, Annee, Mois, J_Max_Pluie, dir_dom, Pluie, Moy_T, Max_T, Min_T) VALUES
(1696110000, '2023', '09', '21', 'SO', 48.2, 17.9, 29.3, 8.4),
(1698788400, '2023', '10', '19', 'O', 96.7, 14.1, 24.8, 3.9);
