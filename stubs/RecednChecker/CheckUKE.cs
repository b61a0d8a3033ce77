// Stand-in for RecednChecker.CheckUKE of the maker's checker library (RecednChecker.dll), as GetuGamen
// calls it: Check(path of a claim file) (002_GetuGamen/src/Forms/FormErrorCheck.cs:200-201). Only its
// shape so far: the check comes with [003-check] (issue 7).
using System;

namespace RecednChecker
{
    public class CheckUKE
    {
        public int Check(string ukePath)
        {
            throw new NotImplementedException("7");
        }
    }
}
