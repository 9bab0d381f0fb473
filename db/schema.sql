-- Project database: the data set Id_rasch (the program reads 0), its dam, settings, river
-- sections and bank contours, and the wave's results that the results screen reads.

CREATE TABLE tabRiver_zn (
    Id_rasch INTEGER NOT NULL PRIMARY KEY,
    zn_N INTEGER NOT NULL,  -- number of sections
    zn_Ww DOUBLE, zn_Hw DOUBLE, zn_Sw DOUBLE, zn_Bw DOUBLE,
    zn_Hb0 DOUBLE, zn_Bb0 DOUBLE, zn_Vb0 DOUBLE,
    zn_Hd DOUBLE, zn_Ep DOUBLE, zn_p DOUBLE, zn_Zw DOUBLE
);

CREATE TABLE tabSettings (
    Id_rasch INTEGER NOT NULL PRIMARY KEY,
    Gl_l DOUBLE, Sk_l DOUBLE, Gl_p DOUBLE, Sk_p DOUBLE, T_izodat DOUBLE, Delta DOUBLE
);

-- N_Stvor counts the sections from 1, downstream.
CREATE TABLE tabRiver_station_zn (
    Id_rasch INTEGER NOT NULL,
    N_Stvor INTEGER NOT NULL,
    zn_lci DOUBLE, zn_zbi DOUBLE, zn_hbi DOUBLE, zn_bbi DOUBLE, zn_vbi DOUBLE,
    zn_hm1 DOUBLE, zn_bp1 DOUBLE, zn_Kgm DOUBLE, zn_z01 DOUBLE, zn_z02 DOUBLE,
    zn_hm2 DOUBLE, zn_bp2 DOUBLE,
    PRIMARY KEY (Id_rasch, N_Stvor)
);

-- Bank contours: N_bereg 0 is the left bank, 1 the right; Otm_g the elevation, Udal_g the
-- distance from the fairway.
CREATE TABLE tabOtm_g (
    Id_rasch INTEGER NOT NULL,
    N_Stvor INTEGER NOT NULL,
    N_bereg INTEGER NOT NULL,
    N_Otmetki INTEGER NOT NULL,
    Otm_g DOUBLE, Udal_g DOUBLE,
    PRIMARY KEY (Id_rasch, N_Stvor, N_bereg, N_Otmetki)
);

-- One row per section, N_Stvor 0 for the dam; the 1.5 m and 3 m extents for N_Stvor 1 and up.
CREATE TABLE tabRez_stvor (
    Id_rasch INTEGER NOT NULL,
    N_Stvor INTEGER NOT NULL,
    rez_Tfi DOUBLE, rez_Tgi DOUBLE, rez_Txi DOUBLE, rez_Hi DOUBLE, rez_Hgi DOUBLE,
    rez_Zi DOUBLE, rez_Vi DOUBLE, rez_Mbi_l DOUBLE, rez_Mbi_p DOUBLE,
    rez_H1_5_l DOUBLE, rez_H1_5_p DOUBLE, rez_H3_l DOUBLE, rez_H3_p DOUBLE,
    PRIMARY KEY (Id_rasch, N_Stvor)
);

-- Isolines: N_vid 0 depth, 1 speed, 2 computed drying time, 3 actual drying time; Znach the
-- isoline's value, Udal its distance from the fairway.
CREATE TABLE tabRez_izodat (
    Id_rasch INTEGER NOT NULL,
    N_bereg INTEGER NOT NULL,
    N_vid INTEGER NOT NULL,
    N_Stvor INTEGER NOT NULL,
    Znach DOUBLE NOT NULL,
    Udal DOUBLE,
    PRIMARY KEY (Id_rasch, N_bereg, N_vid, N_Stvor, Znach)
);
