/*
 * Finds a link folder path for one of two program variants, which the caller picks with a model
 * code. getlinkfolder resets the caller's list and hands off to the CS or PS lookup. Each lookup
 * reads an ini file into a list of entries through Master and scans those entries for key=value
 * text. Results come back through ref parameters: the list gets at most one path, and result is
 * set to 10 (CS file missing), 11 (no entries read) or 0 (folder found).
 */
using StackMasterlist;
using System;
using System.Collections.Generic;
using System.IO;

namespace Rk2getrk2linkfolder
{
    public class Rk2getrk2linkfolder
    {
        /// <summary>
        /// Both lookup methods share this reader to turn an ini file into a list of string entries.
        /// </summary>
        public StackMasterlist.StackMasterlist Master;

        private string copyright;


        public Rk2getrk2linkfolder()
        {
            Master = new StackMasterlist.StackMasterlist();

            copyright = "copyright PRIBERIX SYSTEM SOLUTION";
        }

        /// <summary>
        /// A model other than "CS" or "PS" returns an empty list and leaves result as the caller
        /// set it.
        /// </summary>
        public void getlinkfolder(string Raku2Model, ref List<string> currentlinkfolderlist, ref int result)
        {
            

            //準備
            currentlinkfolderlist = new List<string>();
            if (Raku2Model == "CS")
                Get_raku2libini(ref currentlinkfolderlist, ref result);
            if (Raku2Model == "PS")
            {
                Get_rk2PScommoninfo(ref currentlinkfolderlist, ref result);
            }

            
        }

        public void Get_raku2libini(ref List<string> currentlinkfolderlist, ref int result)
        {
            string DataFolder;

            //まずraku2Lib.iniファイルが存在するか
            string iniFilePath = @"C:\Program Files (x86)\PFU\Raku2ENT\Raku2Lib.ini";
            // Only the CS path checks that the file exists, so code 10 tells a missing file apart
            // from an empty one (11).
            if (File.Exists(iniFilePath) == false)
            {
                result = 10;
                return;
            }

            List<string> inistacklist;
            inistacklist = new List<string>();
            Master.StackDBlist(iniFilePath, ref inistacklist);

            if (inistacklist.Count == 0)
            {
                result = 11;
                return;
            }

            

            // The length comparison tests whether "DataFolder=" occurs anywhere in the entry. For
            // example, DataFolder="C:\A" loses the key and then its quotes, leaving C:\A.
            for (int i2 = 0; i2 < inistacklist.Count; i2++)
            {
                //DataFolder="C:\Program Files (x86)\PFU\Raku2TOM\2014\system\Raku2Link\2014\Raku2LibLink"

                if (!inistacklist[i2].Length.Equals(inistacklist[i2].Replace("DataFolder=", "").Length))
                {
                    

                    DataFolder = inistacklist[i2].Replace("DataFolder=", "");

                    //ダブルクォーテーション"を消す
                    DataFolder = DataFolder.Replace("\"", "");
                    currentlinkfolderlist.Add(DataFolder);

                    // Only the first matching entry is used; if none matches, result keeps the
                    // caller's value.
                    result = 0;
                    return;
                }
            }

        }




        public void Get_rk2PScommoninfo(ref List<string> currentlinkfolderlist, ref int Result)
        {

            // The path is built under the current user's roaming application data folder, and it
            // is read without an existence check.
            string commoninfo_ini_Path = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) +
                                    @"\PFU\Raku2Personal\commoninfo.ini";

            //スタックがひとつもなかったならエラーで返す。
            List<string> PSinilist;
            PSinilist = new List<string>();

            Master.StackDBlist(commoninfo_ini_Path, ref PSinilist);

            if (PSinilist.Count == 0)
            {
                Result = 11;
                return;
            }



            List<string> Linkfolderlist;
            Linkfolderlist = new List<string>();



            List<string> ShowStatelist;
            ShowStatelist = new List<string>();

                        //個人設定のiniファイルからリンクフォルダ候補を引く
            for (int i2 = 0; i2 < PSinilist.Count; i2++)
            {

                // Link folder and show state values are added to two separate lists in the order
                // their entries appear, and they are later paired by index. Unlike the CS path,
                // these values keep any quotes.
                if (!PSinilist[i2].Length.Equals(PSinilist[i2].Replace("LinkFolder1=", "").Length))
                {
                    Linkfolderlist.Add(PSinilist[i2].Replace("LinkFolder1=", ""));
                    
                }
                if (!PSinilist[i2].Length.Equals(PSinilist[i2].Replace("ShowState1=", "").Length))
                {
                    ShowStatelist.Add(PSinilist[i2].Replace("ShowState1=", ""));
                    
                }


                if (!PSinilist[i2].Length.Equals(PSinilist[i2].Replace("LinkFolder2=", "").Length))
                {
                    Linkfolderlist.Add(PSinilist[i2].Replace("LinkFolder2=", ""));
                    
                }
                if (!PSinilist[i2].Length.Equals(PSinilist[i2].Replace("ShowState2=", "").Length))
                {
                    ShowStatelist.Add(PSinilist[i2].Replace("ShowState2=", ""));
                    
                }



                if (!PSinilist[i2].Length.Equals(PSinilist[i2].Replace("LinkFolder3=", "").Length))
                {
                    Linkfolderlist.Add(PSinilist[i2].Replace("LinkFolder3=", ""));
                    
                }
                if (!PSinilist[i2].Length.Equals(PSinilist[i2].Replace("ShowState3=", "").Length))
                {
                    ShowStatelist.Add(PSinilist[i2].Replace("ShowState3=", ""));
                    
                }

            }  //for 文おわり



            //リンクフォルダが使えるかの判別
            for (int i3 = 0; i3 < ShowStatelist.Count; i3++)
            {
                // The first state equal to exactly "1" picks the link folder at the same index.
                // For example, ShowState1=0 followed by ShowState2=1 gives ["0","1"], so i3 is 1
                // and the second collected folder is returned. If no state is "1", Result is left
                // unchanged.
                if (ShowStatelist[i3] == "1")
                   
                {
                    // The link folder at the same index is the one shown, as DataFolder is for CS.
                    currentlinkfolderlist.Add(Linkfolderlist[i3]);
                    Result = 0;
                    break;
                }
            }

        } //function おわり


    }
    
}
