/* Stand-in for Nclstd, the programs' own native engine (geometry kernel, design checks and
   renderer), built as libNclstd.so. The engine is not rebuilt: every entry point the programs
   reach answers with the neutral value (nothing done, 0, False, nothing drawn, an empty result)
   and leaves the tables it is handed as they are; the COM_VCMP*Crypt* calls leave files and
   buffers unencrypted. The exceptions are the board record files: the TF and NET record calls
   below really read and write the records, byte for byte as 002_Common lays out TFDATA and
   NETPARA, back to back with no header (the record count follows from the file's length), and
   the DXF and HPGL file writers (DXF_*, hp_*), which are plain text output; and the net table
   the viewer sends (SetFileDataBaseNets), which is kept for GetNetTable. The board type that
   COM_VCMPSetCrypt records for a board is kept in a file beside it (<board>.TYP), where
   COM_VCMPGetCrypt reads it back. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include "unixpath.h"

#define TFDATA_SIZE 80   /* TFDATA: StructLayout Size 8 * R_Size + 16 */
#define NETPARA_SIZE 128 /* NETPARA: StructLayout Size 128 */
#define BFINDEX_SIZE 208 /* BFIndex: StructLayout Size 208 */

/* The count call names the file, and the read that follows fills the caller's table from it. */
struct record_file { char path[4096]; int count; };
static struct record_file tf_file, net_file;

static int count_records(struct record_file *f, const char *name, long size)
{
    struct stat st;
    unix_path(name, f->path, sizeof f->path);
    f->count = stat(f->path, &st) == 0 ? (int)(st.st_size / size) : 0;
    return f->count;
}

static void read_records(struct record_file *f, void *records, long size)
{
    FILE *fp = fopen(f->path, "rb");
    if (fp == NULL) return;
    fread(records, size, f->count, fp);
    fclose(fp);
}

static void write_records(const char *name, const void *records, long size, int count)
{
    char path[4096];
    FILE *fp;
    unix_path(name, path, sizeof path);
    if ((fp = fopen(path, "wb")) == NULL) return;
    if (count > 0) fwrite(records, size, count, fp);
    fclose(fp);
}

int GetTfDatasCount(const char *filename) { return count_records(&tf_file, filename, TFDATA_SIZE); }
void GetAllTfDatas(void *records) { read_records(&tf_file, records, TFDATA_SIZE); }
void PutAllTfDatas(const char *filename, const void *records, int count)
{
    write_records(filename, records, TFDATA_SIZE, count);
}

int GetNetDatasCount(const char *filename) { return count_records(&net_file, filename, NETPARA_SIZE); }
void GetAllNetDatas(void *records) { read_records(&net_file, records, NETPARA_SIZE); }
void PutAllNetDatas(const char *filename, const void *records, int count)
{
    write_records(filename, records, NETPARA_SIZE, count);
}

/* The net table: NETPARA records whose record 0 holds the count in X (the double at byte 64).
   A copy is kept, as the caller's array is only lent for the call. */
static unsigned char *net_table;
static int net_table_count;

int SetFileDataBaseNets(const unsigned char *records)
{
    double count = 0;
    free(net_table);
    net_table = NULL;
    net_table_count = 0;
    if (records == NULL) return 0;
    memcpy(&count, records + 64, sizeof count);
    net_table_count = (count > 0 ? (int)count : 0) + 1;
    if ((net_table = malloc((size_t)net_table_count * NETPARA_SIZE)) == NULL) net_table_count = 0;
    else memcpy(net_table, records, (size_t)net_table_count * NETPARA_SIZE);
    return net_table != NULL;
}

/* Record index of the kept table into the caller's one-record array (passed by reference). */
int GetNetTable(int index, unsigned char **record)
{
    if (record == NULL || *record == NULL || index < 0 || index >= net_table_count) return 0;
    memcpy(*record, net_table + (size_t)index * NETPARA_SIZE, NETPARA_SIZE);
    return 1;
}

/* Records returned by value keep their size: an empty record. */
typedef struct { unsigned char bytes[TFDATA_SIZE]; } tfdata_record;
typedef struct { unsigned char bytes[BFINDEX_SIZE]; } bfindex_record;
tfdata_record GetChildTFDt(double lpt, double pp) { tfdata_record r = {{0}}; return r; }
tfdata_record GetChildPTDt(double lpt, double pp) { tfdata_record r = {{0}}; return r; }
bfindex_record GetChildPTIx(double lpt, double pp) { bfindex_record r = {{0}}; return r; }

/* The neutral entry points. The arguments are not read, so none are named (the caller cleans up
   in the C calling convention); only the kind of result matters: none, an integer (Integer,
   Short, Byte or Boolean: 0, False), a Double or a Single. */
#define NOTHING(name) void name(void) {}
#define ZERO(name) int name(void) { return 0; }
#define ZERO_DOUBLE(name) double name(void) { return 0; }
#define ZERO_SINGLE(name) float name(void) { return 0; }

NOTHING(AddFile) NOTHING(BoardListAdd) NOTHING(BoardListClear) NOTHING(COM_ClearLayerMode)
NOTHING(COM_CLRPTR) NOTHING(COM_EXPGET) NOTHING(COM_GetCapdt) NOTHING(COM_GetLRdt)
NOTHING(COM_GetPolygon) NOTHING(COM_PATGET) NOTHING(COM_PATLEN) NOTHING(COM_ResetBlockColor)
NOTHING(COM_SCLSORT) NOTHING(COM_SetBlockColor) NOTHING(COM_SETDUP) NOTHING(COM_SetLayerMode)
NOTHING(COM_VCMPDeCryptBuf) NOTHING(COM_VCMPEnCryptBuf) NOTHING(ConstRLine) NOTHING(ConstRLine2)
NOTHING(DataMinMax) NOTHING(DISP_BLOCK) NOTHING(DISP_BLOCK2) NOTHING(DISP_CAPCLR)
NOTHING(DISP_CHR) NOTHING(DISP_COLOR) NOTHING(DISP_GN) NOTHING(DISP_GRID) NOTHING(DISP_MODE)
NOTHING(DISP_SCROLL) NOTHING(DISP_TEMP) NOTHING(DISP_TF_DT) NOTHING(DISP_VCC) NOTHING(DRCCHK_FREE)
NOTHING(DRCCHK_SGMAP) NOTHING(DRCMAP_CAPCLR) NOTHING(DRCMAP_NEGA) NOTHING(DRCMAP_SET)
NOTHING(DRCPCK_GETPIN) NOTHING(DRCPCK_GETREC) NOTHING(DRCPGS_CANCEL) NOTHING(DRCPGS_GET)
NOTHING(DRCPGS_RESET) NOTHING(DRCPSH_GET) NOTHING(DRCSAR_GET) NOTHING(DRCSPC_GET)
NOTHING(DRCSPC_GETJ) NOTHING(DRCSRF_GET) NOTHING(FontDataSet) NOTHING(GETFIELD_TFDT)
NOTHING(GetWorkDataBase) NOTHING(NETGET_IST) NOTHING(NETSET_TRM) NOTHING(NETSRT_NET)
NOTHING(PCKMAP_INI) NOTHING(PICK_BGet) NOTHING(PICK_GET) NOTHING(PICK_GET2) NOTHING(PSCarclin)
NOTHING(PSCarcthp) NOTHING(PSCmvline) NOTHING(PSCwdarc) NOTHING(PSCwdcld) NOTHING(PSCwdkld)
NOTHING(PSCwdlin) NOTHING(PSCwdlld) NOTHING(PUTFIELD_TFDT) NOTHING(RemoveFile)
NOTHING(SetActiveFile) NOTHING(SetChild) NOTHING(SetOwner) NOTHING(SSET_COLOR)
NOTHING(TransformData)

ZERO(AUTO_ROOT) ZERO(COM_APTSORT) ZERO(COM_APTSORT4) ZERO(COM_CalPolygon) ZERO(COM_CalPolygonBuf2)
ZERO(COM_Capct) ZERO(COM_CheckImply) ZERO(COM_CheckImply3) ZERO(COM_CHKREG_C) ZERO(COM_DRVPART3)
ZERO(COM_Figin) ZERO(COM_GETCASIZE) ZERO(COM_GetFolder) ZERO(COM_GetPolygonBuf2)
ZERO(COM_GetPolygonBufCnt2) ZERO(COM_LINECV) ZERO(COM_LineOffset) ZERO(COM_LineToRin)
ZERO(COM_PATCONNECT) ZERO(COM_PATCUT) ZERO(COM_PATREC) ZERO(COM_STKSORT) ZERO(COM_TPRREC2)
ZERO(COM_VCMPDeCryptOne) ZERO(COM_VCMPEnCryptOne)
ZERO(DATACV_CHKVER) ZERO(DATACV_SETVER) ZERO(DATACV_VER) ZERO(DATACV_VERDOWN) ZERO(DISP_AP)
ZERO(DISP_BMPDIF) ZERO(DISP_CAPSET) ZERO(DISP_CIRCLE) ZERO(DISP_COMPCOLOR) ZERO(DISP_LINE)
ZERO(DISP_RECT) ZERO(DRCCAL_DSP) ZERO(DRCCAL_PAT) ZERO(DRCCHK_BATCH) ZERO(DRCCHK_BCHSP)
ZERO(DRCCHK_FREEP) ZERO(DRCCHK_LINE) ZERO(DRCCHK_TEMP) ZERO(DRCCHK_TPSET) ZERO(DRCDSP_LINE)
ZERO(DRCDSP_LINES) ZERO(DRCDSP_TEMP) ZERO(DRCMAP_ALL) ZERO(DRCMAP_CAPSET) ZERO(DRCMAP_DATA)
ZERO(DRCPCK_ALL) ZERO(DRCPCK_ALLPIN) ZERO(DRCPCK_GET) ZERO(DRCPCK_LAY) ZERO(DRCPCK_PIN3)
ZERO(DRCPCK_VER) ZERO(DRCPSH_EXEC) ZERO(DRCSAR_LINE) ZERO(DRCSPC_DCD) ZERO(DRCSPC_DCK)
ZERO(DRCSPC_EQU) ZERO(DRCSPC_JOIN) ZERO(DRCSRF_CHK) ZERO(LayMinMax) ZERO(NETEXT_SIG)
ZERO(NETMOV_ALL) ZERO(NETPCK_ALL) ZERO(NETPCK_GET) ZERO(NETRAT_GET) ZERO(NETSET_INI2)
ZERO(NETSET_IST) ZERO(NETSET_IST2) ZERO(NETUPD_ALL) ZERO(NETUPD_CON) ZERO(NETVG_GET2)
ZERO(PGetRLine2) ZERO(PICK_Branch) ZERO(PICK_DATA) ZERO(PICK_DSP) ZERO(PICK_INI) ZERO(PICK_PCK)
ZERO(PICK_PCKREC) ZERO(PSCarcclc) ZERO(PSCcrsaa) ZERO(PSCcrsal) ZERO(PSCcrscl) ZERO(PSCcrsll)
ZERO(PSCdirct) ZERO(PSCdstpl) ZERO(PSCplygof) ZERO(SetFileDataBaseApt) ZERO(SetFileDataBaseBfdata)
ZERO(SetFileDataBaseLayer) ZERO(SetFileDataBaseNetc)
ZERO(SetFileDataBaseStack) ZERO(SetFileDataBaseTfdata) ZERO(SetFileDataBaseVia2)

ZERO_DOUBLE(COM_MinCinR) ZERO_DOUBLE(COM_MinLtoL) ZERO_DOUBLE(COM_MinLtoR)
ZERO_DOUBLE(COM_MinPtoL) ZERO_DOUBLE(COM_MinPtoR) ZERO_DOUBLE(COM_MinRtoR) ZERO_DOUBLE(PSCangle)
ZERO_DOUBLE(PSCangll)

ZERO_SINGLE(PICK_REC) ZERO_SINGLE(PICK_REC3)

/* DXF writer: one file open at a time; each call answers < 0 when no file is open. */
static FILE *dxf;
static char dxf_names[64][256];
static short dxf_numbers[64];
static int dxf_count;
static char dxf_layer_name[256] = "0";
static double dxf_height = 1;

int DXF_init(const char *fname, double minx, double miny, double maxx, double maxy,
             const short *LayerNo, const void *Pcnv, const char *LayerName)
{
    char path[4096];
    int i;
    const char *p = LayerName ? LayerName : "";
    (void)Pcnv;
    unix_path(fname, path, sizeof path);
    if (dxf != NULL) fclose(dxf);
    if ((dxf = fopen(path, "w")) == NULL) return -1;
    /* the layer names are comma-separated; without names, the numbers name the layers */
    for (dxf_count = 0; *p && dxf_count < 64; dxf_count++) {
        size_t n = strcspn(p, ",");
        snprintf(dxf_names[dxf_count], sizeof dxf_names[0], "%.*s", (int)(n < 255 ? n : 255), p);
        p += n + (p[n] == ',');
    }
    for (i = 0; LayerNo != NULL && i < LayerNo[0] && i < 64; i++) {
        dxf_numbers[i] = LayerNo[i + 1];
        if (i >= dxf_count) snprintf(dxf_names[dxf_count++], sizeof dxf_names[0], "%d", LayerNo[i + 1]);
    }
    fprintf(dxf, "0\nSECTION\n2\nHEADER\n9\n$EXTMIN\n10\n%f\n20\n%f\n9\n$EXTMAX\n10\n%f\n20\n%f\n0\nENDSEC\n",
            minx, miny, maxx, maxy);
    fprintf(dxf, "0\nSECTION\n2\nTABLES\n0\nTABLE\n2\nLAYER\n70\n%d\n", dxf_count ? dxf_count : 1);
    for (i = 0; i < (dxf_count ? dxf_count : 1); i++)
        fprintf(dxf, "0\nLAYER\n2\n%s\n70\n0\n62\n7\n6\nCONTINUOUS\n", dxf_count ? dxf_names[i] : "0");
    fprintf(dxf, "0\nENDTAB\n0\nENDSEC\n0\nSECTION\n2\nENTITIES\n");
    strcpy(dxf_layer_name, dxf_count ? dxf_names[0] : "0");
    return 0;
}

int DXF_LayerNameSet(const char *name)
{
    if (dxf == NULL) return -1;
    snprintf(dxf_layer_name, sizeof dxf_layer_name, "%s", name && *name ? name : "0");
    return 0;
}

int DXF_layer(short lno)
{
    int i;
    if (dxf == NULL) return -1;
    for (i = 0; i < dxf_count; i++)
        if (dxf_numbers[i] == lno) return DXF_LayerNameSet(dxf_names[i]);
    snprintf(dxf_layer_name, sizeof dxf_layer_name, "%d", lno);
    return 0;
}

int DXF_line(double sx, double sy, double ex, double ey)
{
    if (dxf == NULL) return -1;
    fprintf(dxf, "0\nLINE\n8\n%s\n10\n%f\n20\n%f\n11\n%f\n21\n%f\n", dxf_layer_name, sx, sy, ex, ey);
    return 0;
}

void DXF_size(float width, float height) { (void)width; dxf_height = height; }

int DXF_text(const char *text, double x, double y)
{
    if (dxf == NULL) return -1;
    fprintf(dxf, "0\nTEXT\n8\n%s\n10\n%f\n20\n%f\n40\n%f\n1\n%s\n", dxf_layer_name, x, y, dxf_height, text ? text : "");
    return 0;
}

int DXF_out(void)
{
    if (dxf == NULL) return -1;
    fprintf(dxf, "0\nENDSEC\n0\nEOF\n");
    fclose(dxf);
    dxf = NULL;
    return 0;
}

/* HPGL writer: millimetres in, 40 plotter units a millimetre out. */
static FILE *hp;
#define HPU(v) ((long)((v) * 40 + ((v) < 0 ? -0.5 : 0.5)))

int hp_init(const char *fname)
{
    char path[4096];
    unix_path(fname, path, sizeof path);
    if (hp != NULL) fclose(hp);
    if ((hp = fopen(path, "w")) == NULL) return -1;
    fprintf(hp, "IN;\n");
    return 0;
}

int hp_sel(int pen) { if (hp == NULL) return -1; fprintf(hp, "SP%d;\n", pen); return 0; }
int hp_size(float width, float height) { if (hp == NULL) return -1; fprintf(hp, "SI%g,%g;\n", width, height); return 0; }

int hp_line(double sx, double sy, double ex, double ey)
{
    if (hp == NULL) return -1;
    fprintf(hp, "PU%ld,%ld;PD%ld,%ld;\n", HPU(sx), HPU(sy), HPU(ex), HPU(ey));
    return 0;
}

int hp_text(const char *text, double x, double y)
{
    if (hp == NULL) return -1;
    fprintf(hp, "PU%ld,%ld;LB%s\003\n", HPU(x), HPU(y), text ? text : "");
    return 0;
}

int hp_out(void)
{
    if (hp == NULL) return -1;
    fprintf(hp, "PU;SP0;\n");
    fclose(hp);
    hp = NULL;
    return 0;
}

/* Board type: recorded for the board that pnm names (its folder and base name, whatever the
   extension) in <board>.TYP; 0 where none is recorded. */
static void type_path(const char *pnm, char *path, size_t size)
{
    char *dot, *slash;
    unix_path(pnm, path, size - 4);
    dot = strrchr(path, '.');
    slash = strrchr(path, '/');
    if (dot != NULL && (slash == NULL || dot > slash)) *dot = '\0';
    strcat(path, ".TYP");
}

int COM_VCMPSetCrypt(const char *pnm, int tp)
{
    char path[4096];
    FILE *fp;
    type_path(pnm, path, sizeof path);
    if ((fp = fopen(path, "w")) == NULL) return -1;
    fprintf(fp, "%d\n", tp);
    fclose(fp);
    return 0;
}

int COM_VCMPGetCrypt(const char *pnm)
{
    char path[4096];
    FILE *fp;
    int tp = 0;
    type_path(pnm, path, sizeof path);
    if ((fp = fopen(path, "r")) == NULL) return 0;
    if (fscanf(fp, "%d", &tp) != 1) tp = 0;
    fclose(fp);
    return tp;
}
