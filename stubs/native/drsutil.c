/*
 * Stand-in for drsutil.dll (the maker's utility library): fromKIGEN.
 * Caller: 003_RECDN2KH/src/WriteDetailRecord.HenreiAndHaisiByoumei.vb:358-374 (HaisiByoumei). by_maste.dbf's I field BY_KIGEN
 * holds two dates of a disease code: its low 16 bits the date it was abolished, its high 16 bits the date
 * it starts; 0 is "no date" (a BY_KIGEN of 0 means the code never expires). The caller splits the field
 * and passes each 16-bit KIGEN here, then builds yyyymmdd as y*10000 + m*100 + d and compares it with the
 * treatment month's western yyyymm00 / yyyymm01.
 *
 * KIGEN packing (the one the pantb stand-in's by_maste must be written with; pantb stores the integer as
 * it is given): the 16-bit DOS date,
 *     bits 15-9  year - 1980 (0-127)    bits 8-5  month (1-12)    bits 4-0  day (1-31)
 * e.g. 2024-03-31 = (44 << 9) | (3 << 5) | 31 = 0x587F, and BY_KIGEN = start << 16 | abolished.
 * fromKIGEN(0) gives 0/0/0.
 */

void fromKIGEN(int kigen, int *year, int *month, int *day)
{
    kigen &= 0xFFFF; /* the caller's high half comes from an arithmetic shift */
    *year = kigen ? ((kigen >> 9) & 0x7F) + 1980 : 0;
    *month = (kigen >> 5) & 0x0F;
    *day = kigen & 0x1F;
}
