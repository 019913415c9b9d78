/*
 * Builds attribute objects for structural elements and reads group membership from a live SAP2000
 * model. AreaSpring, FrameSetModifier and AreaModifier are pure factories. They only pass their
 * arguments into TigerkinLib attribute constructors and never touch a model, so their results are
 * values to be applied later by other code. GetGroupAssign is the only method that talks to the
 * API. It selects one object collection from an integer code and returns the group names through
 * an out list, along with the model itself. Its out list differs by path: an empty list when the
 * method does not run, and a possibly null list otherwise.
 */
using System.Collections.Generic;
using System.Linq;
using ArchiToolkit.Grasshopper;
using TigerKinLib.CSI.Extension;
using NortaFen.Comm;
using TigerKinLib.Entities.mEntity.mDefine.mElement.General;
using Rhino.Geometry;
using TigerKinLib.Geometry;

namespace NortaFen.Component.mSAP2000
{
    public class Comp_04_Attribute
    {
        #region 参数

        /// <summary>
        ///     面弹簧属性
        /// </summary>
        /// <param name="type">类型</param>
        /// <param name="striffness">刚度</param>
        /// <param name="face">作用面</param>
        /// <param name="outward">Outward direction</param>
        /// <param name="replace">是否取消其他弹簧</param>
        /// <returns></returns>
        public static tgkAreaAttri_Spring AreaSpring(tgkAreaAttri_Spring.SpringType type, double striffness,
            tgkAreaAttri_Spring.FaceType face, bool outward = true, bool replace = true)
        {
            // The local-one axis type is fixed to Custom, since this factory exposes no argument
            // for it. The outward and replace flags default to true.
            var spring =
                new tgkAreaAttri_Spring(type, striffness, face, outward, replace,
                    tgkAreaAttri_Spring.SpringLocalOneType.Custom);

            return spring;
        }

        /// <summary>
        ///     梁属性调整系数
        /// </summary>
        /// <param name="area">Area modifier (0 to 1)</param>
        /// <param name="shear2">2-2(local) direction shear area modifier (0 to 1)</param>
        /// <param name="shear3">3-3(local) direction shear area modifier (0 to 1)</param>
        /// <param name="t">Torsion constant modifier (0 to 1)</param>
        /// <param name="m2">2-2(local) bending moment of intertia modifier (0 to 1)</param>
        /// <param name="m3">3-3(local) bending moment of intertia modifier (0 to 1)</param>
        /// <param name="mass">Mass modifier (0 to 1)</param>
        /// <param name="weight">Weight modifier (0 to 1)</param>
        /// <returns></returns>
        public static tgkFrameAttri_FrameSetModifier FrameSetModifier(double area, double shear2,
            double shear3, double t, double m2, double m3, double mass, double weight)
        {
            // Arguments go to the constructor positionally and unchecked. Swapping two of them,
            // such as m2 and m3, compiles but changes which axis is modified.
            return new tgkFrameAttri_FrameSetModifier(area, shear2, shear3, t, m2, m3, mass, weight);
        }

        /// <summary>
        ///     面属性调整系数
        /// </summary>
        /// <param name="membrane">膜调整系数</param>
        /// <param name="bending">弯曲调整系数</param>
        /// <param name="s2">横向剪切函数</param>
        /// <param name="s3">纵向剪切函数</param>
        /// <param name="mass">质量函数</param>
        /// <param name="weight">重量函数</param>
        /// <returns></returns>
        public static tgkAreaAttri_Modifier AreaModifier(Vector3d membrane, Vector3d bending, double s2,
            double s3, double mass, double weight)
        {
            // RhinoCommon vectors are copied component by component into the library's TVector3d,
            // so the resulting attribute holds no Rhino geometry types.
            return new tgkAreaAttri_Modifier(new TVector3d(membrane.X, membrane.Y, membrane.Z),
                new TVector3d(bending.X, bending.Y, bending.Z), s2, s3, mass, weight);
        }

        /// <summary>
        ///     组信息
        /// </summary>
        /// <param name="sapmodel">Sap2000模型</param>
        /// <param name="elementTpye">构件类型 1) 框架 2) 面 3) 缆 4) 预应力索 5) 连接 6) 实体 7) 结点</param>
        /// <param name="elemLabel">构件编号</param>
        /// <param name="names">输出参数</param>
        /// <param name="runit">开启按钮</param>
        /// <returns></returns>
        public static object GetGroupAssign(Io<object> sapmodel, int elementTpye, string elemLabel,
            out List<string> names, bool runit = false)
        {
            // 不运行，返回默认值
            var model = mApplication.CastToSAPModel(sapmodel);
            // The cast happens before this check. When the method does not run, the caller gets an
            // empty list and a null model.
            if (!runit || !model.IsValid())
            {
                names = new List<string>();
                return null;
            }

            // 一些别子变量
            int nNames = 0;
            string[] eName = null;
            // Codes 1 to 7 select frame, area, cable, tendon, link, solid and point objects. Any
            // other code, such as 8, makes no call, so eName stays null, names becomes null, and
            // the model is still returned.
            switch (elementTpye)
            {
                case 1: // 框架
                    // Each GetGroupAssign status code is discarded, so a label that does not exist
                    // is indistinguishable from an element that belongs to no group.
                    model.FrameObj.GetGroupAssign(elemLabel, ref nNames, ref eName);
                    break;
                case 2: // 面
                    model.AreaObj.GetGroupAssign(elemLabel, ref nNames, ref eName);
                    break;
                case 3: // 缆
                    model.CableObj.GetGroupAssign(elemLabel, ref nNames, ref eName);
                    break;
                case 4: // 预应力索
                    model.TendonObj.GetGroupAssign(elemLabel, ref nNames, ref eName);
                    break;
                case 5: // 连接
                    model.LinkObj.GetGroupAssign(elemLabel, ref nNames, ref eName);
                    break;
                case 6: // 实体
                    model.SolidObj.GetGroupAssign(elemLabel, ref nNames, ref eName);
                    break;
                case 7: // 节点
                    model.PointObj.GetGroupAssign(elemLabel, ref nNames, ref eName);
                    break;
            }

            // The null-conditional turns a null buffer into a null list rather than an empty one.
            names = eName?.ToList();
            return model;
        }

        #endregion
    }
}
