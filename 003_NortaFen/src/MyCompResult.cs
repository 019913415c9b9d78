/*
 * Reads solver result XML files from a fixed result folder under the plug-in's folder and turns
 * the records of one load case into Grasshopper data trees. Each method picks a file, parses it
 * with the matching parser and passes one analysis step count per solver. It then finds the load
 * case by its position among the solvers' load names and branches the values by time step and
 * element. The time keys come back as the return value and the tree through the out parameter.
 * Both are null when the file, the model or the load case is missing.
 */
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Types;
using Rhino.Geometry;
using System.Collections.Generic;
using System;
using System.Linq;
using NortaFen.Comm;
using System.IO;
using TigerKinLib.mGrasshopper;
using TigerKinLib.OPENSEES.OUTPUT;
using TigerKinLib.Extension;
using static System.Collections.Specialized.BitVector32;
using TigerKinLib.Models.Structure.Define.Load;


namespace NortaFen
{
    public static class Comp_Result
    {

        /// <summary>
        /// Returns the time keys of load case ld. Through myout it gives one branch per time step,
        /// holding one vector per node built from the node's first three values.
        /// </summary>
        public static List<double> NodeResult(tgkModelAssembly modelassem, string ld, tgk_OSOut_Node.nodeResultType type, out GH_Structure<GH_Vector> myout)
        {


            string ghFolder = mApplication.GhaFolder();


            string name_nresultfile = string.Empty;
            // A type not listed here leaves the name empty. The path then names the result folder
            // itself, and File.Exists returns false for a folder, so the method returns null.
            switch (type)
            {
                case tgk_OSOut_Node.nodeResultType.disp:
                    name_nresultfile = tgkOSRecorder.filename_NodeDisp_xml;
                    break;
                case tgk_OSOut_Node.nodeResultType.vel:
                    name_nresultfile = tgkOSRecorder.filename_NodeVel_xml;
                    break;
                case tgk_OSOut_Node.nodeResultType.accel:
                    name_nresultfile = tgkOSRecorder.filename_NodeAccel_xml;
                    break;
            }


            string result_path = Path.Combine(ghFolder, "Solver", "bin", "result", name_nresultfile);



            // The null check on modelassem comes before it is dereferenced below. Either failure
            // returns null for both the output and the times.
            if (File.Exists(result_path) == false || modelassem == null)
            {
                myout = null;
                return null;
            }

            // The step counts are passed in solver order, so the parsed records line up with
            // TSolvers by position.
            var recoders = tgk_OSOut_Node.ParseNodeResult(result_path, modelassem.TSolvers.Select(x => x.mAnalysis.AnalysisStepNum).ToArray());

            // The load case is found by its index in TSolvers, and ElementAt below relies on the
            // parsed records keeping that same order. When load names repeat, the first match
            // wins.
            int ld_index = modelassem.TSolvers.Select(x => x.LoadName).ToList().IndexOf(ld);

            if (ld_index == -1)
            {
                myout = null;
                return null;
            }

            var ldrecorder = recoders.ElementAt(ld_index).Value;



            // Keys and values are read from the same sequence, so entry i of the returned time
            // list belongs to branch {i} of the tree.
            var result_timelist = ldrecorder.Select(x => x.Key).ToList();



            var myresult = ldrecorder.Select(x => x.Value).ToList();

            GH_Structure<GH_Vector> myvector = new GH_Structure<GH_Vector>();

            int pathindex = 0;

            foreach (var timestep in myresult)
            {
                // There is one branch per time step, in record order; for example, the third time
                // step fills branch {2}.
                GH_Path path = new GH_Path(pathindex);

                foreach (var node in timestep)
                {
                    // Only the first three values of each node record are used, and any further
                    // values are dropped.
                    var myx = node[0];
                    var myy = node[1];
                    var myz = node[2];

                    myvector.Append(new GH_Vector(new Vector3d(myx, myy, myz)), path);
                }

                pathindex++;

            }

            myout = myvector;
            return result_timelist;
        }


        internal static int mynumber = 0;
        /// <summary>
        /// This list holds the section indices 0 to 10 that FrameSectionResult accepts; any other
        /// index returns null before a file is read.
        /// </summary>
        internal static List<int> mynumber2 = new List<int>() { 0,1,2,3,4,5,6,7,8,9,10 };

        /// <summary>
        /// Returns the time keys of load case ld. Through myout it gives two branches per time step
        /// and element, one for each member end, each holding six force values.
        /// </summary>
        public static List<double> FrameResult(tgkModelAssembly modelassem, string ld, int step, out GH_Structure<GH_Number> myout)
        {
            // modelassem is checked first because it is dereferenced to build the step counts
            // passed to the parser.
            if (modelassem == null)
            {
                myout = null;
                return null;
            }

            string ghFolder = mApplication.GhaFolder();

            string result_path = Path.Combine(ghFolder, "Solver", "bin", "result", tgkOSRecorder.filename_ElemForce_xml);

            if (File.Exists(result_path) == false)
            {
                myout = null;
                return null;
            }


            var recoders = tgk_OSOut_Frame.ParseResult(result_path, modelassem.TSolvers.Select(x => x.mAnalysis.AnalysisStepNum).ToArray());


            int ld_index = modelassem.TSolvers.Select(x => x.LoadName).ToList().IndexOf(ld);

            if (ld_index == -1)
            {
                myout = null;
                return null;
            }

            var ldrecoder = recoders.ElementAt(ld_index).Value;



            var ld_timelist = ldrecoder.Select(x => x.Key).ToList();



            var myresult = ldrecoder.Select(x => x.Value).ToList();


            GH_Structure<GH_Number> myvector = new GH_Structure<GH_Number>();

            int pathindex = 0;

            // Example trace: the element at position 4 in time step 2 writes end 1 to {2;4;0} and
            // end 2 to {2;4;1}.
            foreach (var linestep in myresult)
            {
                int innerPathindex = 0;
                foreach (var item in linestep)
                {

                    GH_Path gh_path1 = new GH_Path(new int[] { pathindex, innerPathindex ,0});
                    GH_Path gh_path2 = new GH_Path(new int[] { pathindex, innerPathindex ,1});


                    // Each record must hold at least 12 values. Indexes 0 to 5 belong to the first
                    // end and 6 to 11 to the second, each in the order axial, shear y, shear z,
                    // torsion, moment y, moment z. A shorter record throws.
                    var axialforce_1 = item[0];
                    var shearforce_1_y = item[1];
                    var shearforce_1_z = item[2];
                    var torsion_1 = item[3];
                    var bendingmoment_1_y = item[4];
                    var bendingmoment_1_z = item[5];


                    var axialforce_2 = item[6];
                    var shearforce_2_y = item[7];
                    var shearforce_2_z = item[8];
                    var torsion_2 = item[9];
                    var bendingmoment_2_y = item[10];
                    var bendingmoment_2_z = item[11];


                    // Appending in this order puts the six components at list positions 0 to 5 of
                    // each end branch, for both ends.
                    myvector.Append(new GH_Number(axialforce_1), gh_path1);
                    myvector.Append(new GH_Number(shearforce_1_y), gh_path1);
                    myvector.Append(new GH_Number(shearforce_1_z), gh_path1);
                    myvector.Append(new GH_Number(torsion_1), gh_path1);
                    myvector.Append(new GH_Number(bendingmoment_1_y), gh_path1);
                    myvector.Append(new GH_Number(bendingmoment_1_z), gh_path1);

                    myvector.Append(new GH_Number(axialforce_2), gh_path2);
                    myvector.Append(new GH_Number(shearforce_2_y), gh_path2);
                    myvector.Append(new GH_Number(shearforce_2_z), gh_path2);
                    myvector.Append(new GH_Number(torsion_2), gh_path2);
                    myvector.Append(new GH_Number(bendingmoment_2_y), gh_path2);
                    myvector.Append(new GH_Number(bendingmoment_2_z), gh_path2);

                    innerPathindex += 1;
                }

                pathindex++;

            }

            myout = myvector;
            return ld_timelist;



        }

        /// <summary>
        /// 获取杆件截面结果
        /// </summary>
        public static List<double> FrameSectionResult(tgkModelAssembly modelassem, tgkLoadCase ld, int step, int sectionIndex, out GH_Structure<GH_Number> myout)
        {

            // Indices outside the mynumber2 whitelist are rejected before the file system is
            // touched.
            if (mynumber2.Contains( sectionIndex)==false)
            {
                myout = null;
                return null;
            }

            string ghFolder = mApplication.GhaFolder();


            // The file name is the base name, then the index, then ".xml"; for example, section
            // index 3 reads the base name followed by "3.xml".
            string name_nresultfile= tgkOSRecorder.filename_ElemForceWithoutHZ + sectionIndex.ToString() + ".xml";

            string result_path = Path.Combine(ghFolder, "Solver", "bin", "result", name_nresultfile);





            if (File.Exists(result_path) == false)
            {
                myout = null;
                return null;
            }


            var recoders = tgk_OSOut_Frame.ParseResult(result_path, modelassem.TSolvers.Select(x => x.mAnalysis.AnalysisStepNum).ToArray());

            // The load case is matched by its Label against the solvers' load names, with the same
            // position rule as the other methods.
            int ld_index = modelassem.TSolvers.Select(x => x.LoadName).ToList().IndexOf(ld.Label);

            if (ld_index == -1)
            {
                myout = null;
                return null;
            }

            var ldrecoder = recoders.ElementAt(ld_index).Value;




            var ld_timelist = ldrecoder.Select(x => x.Key).ToList();



            var myresult = ldrecoder.Select(x => x.Value).ToList();


            GH_Structure<GH_Number> myvector = new GH_Structure<GH_Number>();

            int pathindex = 0;

            // The tree layout is the same as in FrameResult: {time step; element; end}, with six
            // values per end.
            foreach (var linestep in myresult)
            {

                int innerPathindex = 0;

                foreach (var item in linestep)
                {

                    GH_Path gh_path1 = new GH_Path(new int[] { pathindex, innerPathindex, 0 });
                    GH_Path gh_path2 = new GH_Path(new int[] { pathindex, innerPathindex, 1 });






                    var axialforce_1 = item[0];
                    var shearforce_1_y = item[1];
                    var shearforce_1_z = item[2];
                    var torsion_1 = item[3];
                    var bendingmoment_1_y = item[4];
                    var bendingmoment_1_z = item[5];


                    var axialforce_2 = item[6];
                    var shearforce_2_y = item[7];
                    var shearforce_2_z = item[8];
                    var torsion_2 = item[9];
                    var bendingmoment_2_y = item[10];
                    var bendingmoment_2_z = item[11];





                    myvector.Append(new GH_Number(axialforce_1), gh_path1);
                    myvector.Append(new GH_Number(shearforce_1_y), gh_path1);
                    myvector.Append(new GH_Number(shearforce_1_z), gh_path1);
                    myvector.Append(new GH_Number(torsion_1), gh_path1);
                    myvector.Append(new GH_Number(bendingmoment_1_y), gh_path1);
                    myvector.Append(new GH_Number(bendingmoment_1_z), gh_path1);

                    myvector.Append(new GH_Number(axialforce_2), gh_path2);
                    myvector.Append(new GH_Number(shearforce_2_y), gh_path2);
                    myvector.Append(new GH_Number(shearforce_2_z), gh_path2);
                    myvector.Append(new GH_Number(torsion_2), gh_path2);
                    myvector.Append(new GH_Number(bendingmoment_2_y), gh_path2);
                    myvector.Append(new GH_Number(bendingmoment_2_z), gh_path2);

                    innerPathindex++;
                }

                pathindex++;

            }

            myout = myvector;
            return ld_timelist;

        }

        /// <summary>
        /// Returns the time keys of load case ld and a tree of shell stress values. Each shell
        /// record is split into groups of eight, and the groups are transposed into branches.
        /// </summary>
        public static List<double> AreaResult(tgkModelAssembly modelassem, string ld, int step, out GH_Structure<GH_Number> myout)
        {

            string ghFolder = mApplication.GhaFolder();

            string result_path = Path.Combine(ghFolder, "Solver", "bin", "result", tgkOSRecorder.filename_ShellStress_xml);

            if (File.Exists(result_path) == false)
            {
                myout = null;
                return null;
            }

            tgk_OSOut_ElementArea.L_MQ2[] l_MQs;

            var recoders = tgk_OSOut_ElementArea.ParseResult(result_path, modelassem.TSolvers.Select(x => x.mAnalysis.AnalysisStepNum).ToArray(), out l_MQs);

            int ld_index = modelassem.TSolvers.Select(x => x.LoadName).ToList().IndexOf(ld);

            if (ld_index == -1)
            {
                myout = null;
                return null;
            }

            var ldrecoder = recoders.ElementAt(ld_index).Value;




            var ld_timelist = ldrecoder.Select(x => x.Key).ToList();



            var myresult = ldrecoder.Select(x => x.Value).ToList();


            GH_Structure<GH_Number> myvector = new GH_Structure<GH_Number>();

            int pathindex = 0;

            foreach (var linestep in myresult)
            {
                int shellindex = 0;
                foreach (var item in linestep)
                {

                    // Example: for a record of 32 values, the four groups of eight become eight
                    // lists of four, so branch {t;s;k} collects the k-th value of every group.
                    List<List<double>> Areaoutput = item.SplitByLength(8).Transpose(); //每8个分隔开，然后再转置

                    int innerPathindex = 0;

                    foreach (var innerLine in Areaoutput)
                    {
                        // As in FrameResult: {time step; shell; transposed row}.
                        GH_Path gh_path1 = new GH_Path(new int[] { pathindex, shellindex, innerPathindex });



                        foreach (var num in innerLine)
                        {
                            myvector.Append(new GH_Number(num), gh_path1);
                        }

                        innerPathindex++;
                    }

                    shellindex++;
                }
                pathindex++;

            }

            myout = myvector;
            return ld_timelist;


        }
    }

}
