/*
 * Static factory methods, each of which builds one analysis-setting object (algorithm, analysis
 * with steps, constraint handler, numberer, system, convergence test or integrator) from its
 * arguments and returns it. The class holds no fields, so the methods share no state and can be
 * called in any order. Most of them pass their arguments straight to a single constructor. The
 * analysis factory supplies a default step list when none is given. The integrator factories fix
 * the integrator kind and choose which constructor overload receives the remaining values.
 */
using ArchiToolkit;
using ArchiToolkit.Grasshopper;
using System.Collections.Generic;
using System.Windows.Forms;
using GH_IO.Serialization;
using Grasshopper.Kernel;
using Grasshopper.Kernel.Data;
using Grasshopper.Kernel.Parameters;
using Grasshopper.Kernel.Hints;
using Grasshopper.Kernel.Types;
using Grasshopper.Kernel.Special;
using Grasshopper;
using Grasshopper.GUI;
using Grasshopper.GUI.Canvas;
using Grasshopper.GUI.Gradient;
using TigerKinLib;
using TigerKinLib.mGrasshopper;
using Rhino;
using Rhino.Geometry;
using Rhino.DocObjects;
using Rhino.Collections;

using TigerKinLib.RhinoFunc;
using System.Net.NetworkInformation;
using static Grasshopper.Kernel.Special.GH_NumberSlider;
using static System.Runtime.CompilerServices.RuntimeHelpers;
using System.Runtime.Remoting.Messaging;
using System.Windows.Interop;
using Newtonsoft.Json.Linq;

namespace NortaFen
{
    /// <summary>
    /// Tigerkin Grasshopper 第三方库组件实现
    /// </summary>
    public static class Comp_Assembly
    {
        /// <summary>
        /// 生成分析算法组件实现
        /// </summary>
        /// <param name="type">分析算法类型</param>
        /// <returns>tgkAnalyzeAlgorithm</returns>

        #region 生成分析算法
        public static tgkAnalyzeAlgorithm OSAlgorithm(tgkAlgorithm type)
        {
            tgkAnalyzeAlgorithm tgkAnalyzeAlgorithm = new tgkAnalyzeAlgorithm(type);

            return tgkAnalyzeAlgorithm;
        }
        #endregion

        #region 生成分析分析

        /// <summary>
        /// Builds the analysis from a step list that is never left unset: a filled stepNum is used
        /// as given, and an empty one becomes a single step [1]. infofEachStep is forwarded
        /// unchanged and is not checked against the number of steps.
        /// </summary>
        public static tgkAnalyzeAnalysis OStgkAnalyzeAnalysis(tgkAnalysis type, Io<List<int>> stepNum, List<string> infofEachStep)
        {
            // This initial empty list is always replaced by one of the two branches below.
            List<int> stepNums = new List<int>();
            if (stepNum.HasGot)
            {
                stepNums = stepNum.Value;
            }
            else
            {
                stepNums = new List<int> { 1 };
            }
            tgkAnalyzeAnalysis tgkAnalyzeAnalysis = new tgkAnalyzeAnalysis(type, stepNums, infofEachStep);

            return tgkAnalyzeAnalysis;
        }
        #endregion

        #region 生成分析约束
        public static tgkAnalyzeConstraint OSConstraint(tgkConstraint type)
        {
            tgkAnalyzeConstraint tgkAnalyzeConstraint = new tgkAnalyzeConstraint(type);

            return tgkAnalyzeConstraint;
        }
        #endregion

        #region 生成分析编号
        public static tgkAnalyzeNumberer OSNumberer(tgkNumberer type)
        {
            tgkAnalyzeNumberer tgkAnalyzeNumberer = new tgkAnalyzeNumberer(type);

            return tgkAnalyzeNumberer;
        }
        #endregion

        #region 生成分析系统
        public static tgkAnalyzeSystem OStgkAnalyzeSystem(tgkSystem type)
        {
            tgkAnalyzeSystem tgkAnalyzeSystem = new tgkAnalyzeSystem(type);

            return tgkAnalyzeSystem;
        }
        #endregion

        #region 生成分析测试
        /// <summary>
        /// tole and nubmer are forwarded in that order without range checks, so zero or negative
        /// values reach the constructor exactly as passed.
        /// </summary>
        public static tgkAnalyzeTest OStgkTest(tgkTest type, double tole, int nubmer)
        {
            tgkAnalyzeTest tgkAnalyzeTest = new tgkAnalyzeTest(type, tole, nubmer);

            return tgkAnalyzeTest;
        }



        #endregion

        #region 生成分析积分器
        /// <summary>
        /// 积分器-荷载控制
        /// </summary>
        /// <param name="Lambda">生成分析积分器</param>
        /// <returns></returns>
        public static tgkAnalyzeIntegrator OSIntegratorLoadControl(double Lambda)
        {
            // Lambda is handed to the constructor and then written again to LC_dLambda1. Because
            // the assignment runs after construction, the returned object holds Lambda in that
            // field whatever the constructor set it to.
            tgkAnalyzeIntegrator tgkAnalyzeIntegrator = new tgkAnalyzeIntegrator(tgkIntegrator.LoadControl, Lambda);
            tgkAnalyzeIntegrator.LC_dLambda1 = Lambda;
            return tgkAnalyzeIntegrator;
        }


        /// <summary>
        /// 积分器-位移控制
        /// </summary>
        ///  <param name="Node">指定目标节点，桁架坐标</param>
        /// <param name="dof">目标节点的位移类型di</param>
        /// <param name="delta">目标节点的位移值dik</param>
        /// <param name="model">分析模型</param>
        public static tgkAnalyzeIntegrator OSIntegratorDisplControl(Point3d Node, int dof, double delta, tgkModelAssembly model)
        {
            // The target point is converted with ToTigerkin before construction, while dof, delta
            // and model are forwarded unchanged. This overload takes the integrator kind as its
            // last argument, whereas the other integrator factories pass it first.
            tgkAnalyzeIntegrator tgkAnalyzeIntegrator = new tgkAnalyzeIntegrator(Node.ToTigerkin(), dof, delta, model, tgkIntegrator.DisplControl);

            return tgkAnalyzeIntegrator;
        }


        /// <summary>
        /// 积分器-弧长控制
        /// </summary>
        /// <param name="arclength">给定的弧长initialArcLength</param>
        /// <param name="alpha">参考荷载与均衡路径相切（由于推导算法，将元素刚度归算到梯度方向上）的一个伪弧长。Tang通过实验发现，6是一个理想的选择，所以初始化为6。</param>
        /// <returns></returns>
        public static tgkAnalyzeIntegrator OSIntegratorArcLen(double arclength, double alpha)
        {
            // arclength and alpha are forwarded unchanged. No default is applied here, so a caller
            // that wants alpha = 6 must pass 6 explicitly.
            tgkAnalyzeIntegrator tgkAnalyzeIntegrator = new tgkAnalyzeIntegrator(tgkIntegrator.ArcLength, arclength, alpha);

            return tgkAnalyzeIntegrator;
        }


        /// <summary>
        /// 积分器-牛顿马克策略
        /// </summary>
        /// <param name="gamma">牛顿马克积分器算法中的控制参数-Gamma  一般取0.5</param>
        /// <param name="beta">牛顿马克积分器算法中的控制参数-Beta   0.25</param>
        /// <returns></returns>
        public static tgkAnalyzeIntegrator OSIntegratorNewMark(double gamma, double beta)
        {
            // The third numeric slot is always fixed at 0d, so only gamma and beta come from the
            // caller; for example, gamma = 0.5 and beta = 0.25 yield the call (NewMark, 0.5, 0.25,
            // 0).
            tgkAnalyzeIntegrator tgkAnalyzeIntegrator = new tgkAnalyzeIntegrator(tgkIntegrator.NewMark, gamma, beta, 0d);

            return tgkAnalyzeIntegrator;
        }
        /// <summary>
        /// 积分器-Hilber-Hughes-Taylor方法
        /// HHT-Newmark-Beta方法
        /// 改进的牛顿—贝塔算法
        /// </summary>
        /// <param name="alpha"></param>
        public static tgkAnalyzeIntegrator OSIntegratorHHT(double alpha)
        {
            // Uses the same kind-plus-one-double constructor shape as the load-control factory,
            // with only the kind differing. Unlike that factory, no field is assigned after
            // construction.
            tgkAnalyzeIntegrator tgkAnalyzeIntegrator = new tgkAnalyzeIntegrator(tgkIntegrator.HHT, alpha);

            return tgkAnalyzeIntegrator;
        }
        #endregion

    }
}
