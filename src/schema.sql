-- The tables of PelteRex (PostgreSQL). A row counts as active while isdisabled = 0.
CREATE TABLE IF NOT EXISTS tblPegawai (
    kode_pegawai varchar(50),
    kode_pegawai_en varchar(200),
    nama_pegawai varchar(100),
    tanggal_lahir date,
    kota_lahir varchar(100),
    isdisabled integer
);

-- One row for each Insert, Update and Delete made on tblPegawai.
CREATE TABLE IF NOT EXISTS tblPegawai_log (
    kode_pegawai varchar(50),
    kode_pegawai_en varchar(200),
    nama_pegawai varchar(100),
    tanggal_lahir date,
    kota_lahir varchar(100),
    keterangan varchar(20),
    created_modified_date timestamp,
    isdisabled integer
);
