/*
 * Stand-in for SBFutan.dll (the maker's co-payment library): SBF_PA_GetSamePaperID.
 * Callers: 003_RECDN2KH/src/MakeRecordSet.vb:181,467 and WriteDetailRecord.IrGoDao.vb:229,234 (a paper or its
 * partner is taken as the same paper), 002_GetuGamen/src/funcs.cs:2697 (the kind of a paper).
 * Paper ids come in pairs printed on one form, 本人 (odd id) and 家族 (the next even id), as the lists in
 * 002_GetuGamen/src/funcs.cs GetPaperIdList show (1 ２単独本人 / 2 ２単独家族, 17 / 18 ７条の２, 37 / 38 ...).
 * The function gives the partner of a listed pair, and the id itself where no pair is known (139, 201,
 * ids in no list).
 */

/* Every paper id named in GetPaperIdList. */
static const int known_ids[] = {
    1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26,
    31, 32, 33, 34, 37, 38, 39, 40, 41, 42, 43, 44, 47, 48, 49, 50, 51, 52, 53, 54,
    111, 112, 133, 134, 135, 136, 139,
    177, 178, 179, 180, 181, 182, 183, 184, 185, 186, 187, 188, 189, 190, 191, 192,
    199, 200, 201,
};

static int is_known(int id)
{
    for (unsigned i = 0; i < sizeof known_ids / sizeof known_ids[0]; i++)
        if (known_ids[i] == id)
            return 1;
    return 0;
}

int SBF_PA_GetSamePaperID(int paperid)
{
    int partner = (paperid % 2) ? paperid + 1 : paperid - 1;
    return (paperid > 0 && is_known(paperid) && is_known(partner)) ? partner : paperid;
}
