/* Stand-in for Nclstd, the programs' own native engine (geometry kernel, design checks and
   renderer), built as libNclstd.so. The engine is not rebuilt: every entry point the programs
   reach answers with the neutral value (nothing done, 0, False, nothing drawn, an empty result)
   and leaves the tables it is handed as they are; the COM_VCMP*Crypt* calls leave files and
   buffers unencrypted. The exception is the board record files: the TF and NET record calls
   below really read and write the records, byte for byte as 002_Common lays out TFDATA and
   NETPARA, back to back with no header (the record count follows from the file's length). */
#include <stdio.h>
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
ZERO(COM_VCMPDeCryptOne) ZERO(COM_VCMPEnCryptOne) ZERO(COM_VCMPGetCrypt) ZERO(COM_VCMPSetCrypt)
ZERO(DATACV_CHKVER) ZERO(DATACV_SETVER) ZERO(DATACV_VER) ZERO(DATACV_VERDOWN) ZERO(DISP_AP)
ZERO(DISP_BMPDIF) ZERO(DISP_CAPSET) ZERO(DISP_CIRCLE) ZERO(DISP_COMPCOLOR) ZERO(DISP_LINE)
ZERO(DISP_RECT) ZERO(DRCCAL_DSP) ZERO(DRCCAL_PAT) ZERO(DRCCHK_BATCH) ZERO(DRCCHK_BCHSP)
ZERO(DRCCHK_FREEP) ZERO(DRCCHK_LINE) ZERO(DRCCHK_TEMP) ZERO(DRCCHK_TPSET) ZERO(DRCDSP_LINE)
ZERO(DRCDSP_LINES) ZERO(DRCDSP_TEMP) ZERO(DRCMAP_ALL) ZERO(DRCMAP_CAPSET) ZERO(DRCMAP_DATA)
ZERO(DRCPCK_ALL) ZERO(DRCPCK_ALLPIN) ZERO(DRCPCK_GET) ZERO(DRCPCK_LAY) ZERO(DRCPCK_PIN3)
ZERO(DRCPCK_VER) ZERO(DRCPSH_EXEC) ZERO(DRCSAR_LINE) ZERO(DRCSPC_DCD) ZERO(DRCSPC_DCK)
ZERO(DRCSPC_EQU) ZERO(DRCSPC_JOIN) ZERO(DRCSRF_CHK) ZERO(DXF_init) ZERO(DXF_layer)
ZERO(DXF_LayerNameSet) ZERO(DXF_line) ZERO(DXF_out) ZERO(GetNetTable) ZERO(hp_init) ZERO(hp_line)
ZERO(hp_out) ZERO(hp_sel) ZERO(hp_size) ZERO(hp_text) ZERO(LayMinMax) ZERO(NETEXT_SIG)
ZERO(NETMOV_ALL) ZERO(NETPCK_ALL) ZERO(NETPCK_GET) ZERO(NETRAT_GET) ZERO(NETSET_INI2)
ZERO(NETSET_IST) ZERO(NETSET_IST2) ZERO(NETUPD_ALL) ZERO(NETUPD_CON) ZERO(NETVG_GET2)
ZERO(PGetRLine2) ZERO(PICK_Branch) ZERO(PICK_DATA) ZERO(PICK_DSP) ZERO(PICK_INI) ZERO(PICK_PCK)
ZERO(PICK_PCKREC) ZERO(PSCarcclc) ZERO(PSCcrsaa) ZERO(PSCcrsal) ZERO(PSCcrscl) ZERO(PSCcrsll)
ZERO(PSCdirct) ZERO(PSCdstpl) ZERO(PSCplygof) ZERO(SetFileDataBaseApt) ZERO(SetFileDataBaseBfdata)
ZERO(SetFileDataBaseLayer) ZERO(SetFileDataBaseNetc) ZERO(SetFileDataBaseNets)
ZERO(SetFileDataBaseStack) ZERO(SetFileDataBaseTfdata) ZERO(SetFileDataBaseVia2)

ZERO_DOUBLE(COM_MinCinR) ZERO_DOUBLE(COM_MinLtoL) ZERO_DOUBLE(COM_MinLtoR)
ZERO_DOUBLE(COM_MinPtoL) ZERO_DOUBLE(COM_MinPtoR) ZERO_DOUBLE(COM_MinRtoR) ZERO_DOUBLE(PSCangle)
ZERO_DOUBLE(PSCangll)

ZERO_SINGLE(PICK_REC) ZERO_SINGLE(PICK_REC3)
