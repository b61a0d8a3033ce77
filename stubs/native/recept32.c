/*
 * Stand-in for RECEPT32.DLL (the maker's claim library): SM_GetMatomeNo.
 * Caller: 003_RECDN2KH/src/Dump_Meisai.vb:546,551 (CheckDumpRecordForMeisai_k, the 国保 detail report of
 * レセプト内容表示), which passes page 1 and the last six digits of a 国保 insurer number when the number's
 * digits 3-4 are not the hospital's prefecture, and counts the insurer as 都道府県内 when the result is 999
 * or less and as 都道府県外 when it is above 999.
 *
 * まとめ番号 (the number that the prefecture's 国保連合会 groups its claims by) of a six-digit 国保 insurer
 * number PPNNNC (PP prefecture, NNN insurer, C check digit): NNN for an insurer of the hospital's own
 * prefecture, PP * 1000 + NNN for one of another prefecture, -1 for a number that is not six digits.
 * The hospital's prefecture is home.dat's home_str9 (the same value 003 puts into the DPC file names,
 * Recdn.vb MakeDPCDataFileName); home.dat is read from the current folder (\drs\win3, where the dump
 * job runs). page is the table page of the original and is not needed here. The Declare passes hokenno
 * ByVal (Mono cannot marshal VB's ByRef String, UnmanagedType.VBByRefStr; the callers pass a Right$() value,
 * so nothing came back through it anyway).
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

/* home_str9 of home.dat (lines "key=value" after the drslicense_start line); -1 when absent. */
static int home_prefecture(void)
{
    FILE *f = fopen("home.dat", "r");
    char line[256];
    int started = 0, pref = -1;
    if (!f) return -1;
    while (fgets(line, sizeof line, f))
    {
        if (strstr(line, "drslicense_start")) started = 1;
        else if (started && strncmp(line, "home_str9", 9) == 0 && line[9] != '\0' && !isalnum((unsigned char)line[9]))
            pref = atoi(line + 10);
    }
    fclose(f);
    return pref;
}

int SM_GetMatomeNo(int page, const char *no)
{
    int pref, insurer;
    (void)page;
    if (!no || strlen(no) != 6) return -1;
    for (int i = 0; i < 6; i++)
        if (!isdigit((unsigned char)no[i])) return -1;
    pref = (no[0] - '0') * 10 + (no[1] - '0');
    insurer = atoi(no + 2) / 10;
    return pref == home_prefecture() ? insurer : pref * 1000 + insurer;
}
