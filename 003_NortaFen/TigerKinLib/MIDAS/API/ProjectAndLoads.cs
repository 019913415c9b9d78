using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace TigerKinLib.MIDAS.API
{
    /// <summary>The open MIDAS project: save it, or save it under a file name (doc/SAVE, doc/SAVEAS).</summary>
    public static class mdsProjectControlBLL
    {
        public static Task<string> SaveProject(MRequest m) => m.Post("doc/SAVE", new JObject { ["Argument"] = new JObject() });

        public static Task<string> SaveAs(MRequest m, string path) => m.Post("doc/SAVEAS", new JObject { ["Argument"] = path });
    }

    /// <summary>A time-history function (table THFC): a named series of (time, value) pairs.</summary>
    public class mdsTHFunction
    {
        public enum FunctionType { ACC }
        public enum THDataType { Value }
        public enum ScaleMethod { NONE }

        public class Point
        {
            [JsonProperty("TIME")] public double Time { get; set; }
            [JsonProperty("VALUE")] public double Value { get; set; }
        }

        [JsonProperty("NAME")] public string Name { get; set; }
        [JsonProperty("FUNC_TYPE")] public FunctionType Type { get; set; }
        [JsonProperty("DATA_TYPE")] public THDataType DataType { get; set; }
        [JsonProperty("SCALE_METHOD")] public ScaleMethod Method { get; set; }
        [JsonProperty("SCALE_FACTOR")] public double ScaleFactor { get; set; }
        [JsonProperty("GRAVITY")] public double Gravity { get; set; }
        [JsonProperty("DATA")] public List<Point> Data { get; set; } = new List<Point>();
    }

    public static class mdsTHFunctionBLL
    {
        /// <summary>Adds the function as record ID of table THFC; times[i] goes with values[i].</summary>
        public static Task<string> AddTHFunction(int ID, MRequest m, string name, List<double> times, List<double> values,
            mdsTHFunction.FunctionType funcType, mdsTHFunction.THDataType dataType, mdsTHFunction.ScaleMethod method, double scaleFactor, double gravity)
        {
            if (times.Count != values.Count) throw new ArgumentException($"{times.Count} times but {values.Count} values");
            var function = new mdsTHFunction
            {
                Name = name, Type = funcType, DataType = dataType, Method = method, ScaleFactor = scaleFactor, Gravity = gravity,
                Data = times.Select((t, i) => new mdsTHFunction.Point { Time = t, Value = values[i] }).ToList(),
            };
            return m.Post("db/THFC", MRequest.Assign(ID, function));
        }
    }

    public static class mdsTHLoadCaseBLL
    {
        /// <summary>Adds a linear (modal) time-history load case as record ID of table THIS.</summary>
        public static Task<string> AddLinearTHLoad(string name, double endTime, double timestep, float damp, int ID, MRequest m)
        {
            var loadCase = new JObject
            {
                ["COMMON"] = new JObject { ["NAME"] = name, ["ANAL_TYPE"] = "LINEAR", ["ANAL_METHOD"] = "MODAL", ["END_TIME"] = endTime, ["TIME_INC"] = timestep },
                ["DAMPING"] = new JObject { ["RATIO"] = damp },
            };
            return m.Post("db/THIS", MRequest.Assign(new JObject { [ID.ToString()] = loadCase }));
        }
    }

    /// <summary>The dynamic loads of one node (table THNL): one item per direction.</summary>
    public class NodalDynamic
    {
        public class ITEM
        {
            public enum Dir { X, Y, Z }

            public int ID { get; set; }
            /// <summary>The time-history load case.</summary>
            public string THLCNAME { get; set; }
            public string FUNC_NAME { get; set; }
            public Dir DIR { get; set; }
            public double ARRIVAL_TIME { get; set; }
            public double SCALE_FACTOR { get; set; }
        }

        public List<ITEM> ITEMS { get; set; } = new List<ITEM>();
    }

    public static class mdsNodalDynamicLoadBLL
    {
        /// <summary>
        /// Adds the dynamic loads of a load case on nodes: node nodeIds[i] is loaded by function
        /// functions[i] (the last one for the nodes beyond), in each direction directions[i][j] with
        /// factor factors[i][j], all arriving at arriveTime.
        /// </summary>
        public static Task<string> AddNodalDynamicLoads(string loadName, List<string> functions, List<List<NodalDynamic.ITEM.Dir>> directions,
            List<int> nodeIds, List<List<double>> factors, MRequest m, double arriveTime)
        {
            if (directions.Count != nodeIds.Count || factors.Count != nodeIds.Count)
                throw new ArgumentException($"{nodeIds.Count} nodes need as many branches of directions and factors ({directions.Count}, {factors.Count})");
            var records = new JObject();
            for (int i = 0; i < nodeIds.Count; i++)
            {
                if (directions[i].Count != factors[i].Count) throw new ArgumentException($"node {nodeIds[i]}: {directions[i].Count} directions but {factors[i].Count} factors");
                var loads = new NodalDynamic
                {
                    ITEMS = directions[i].Select((d, j) => new NodalDynamic.ITEM
                    {
                        ID = j + 1, THLCNAME = loadName, FUNC_NAME = functions[Math.Min(i, functions.Count - 1)],
                        DIR = d, ARRIVAL_TIME = arriveTime, SCALE_FACTOR = factors[i][j],
                    }).ToList(),
                };
                records[nodeIds[i].ToString()] = JObject.FromObject(loads, JsonSerializer.Create(MRequest.Settings));
            }
            return m.Post("db/THNL", MRequest.Assign(records));
        }
    }
}
