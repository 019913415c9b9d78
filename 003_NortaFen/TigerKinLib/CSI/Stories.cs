using System;
using System.Collections.Generic;
using System.Linq;

namespace TigerKinLib.mGrasshopper
{
    /// <summary>
    /// An ETABS story table (the fields of ETABS' Story.Get/SetStories_2): the base elevation, the
    /// number of stories and, per story from the bottom, its height, name, master flag, the master
    /// story it is similar to, splice flag and height, and colour. Story heights may be one for all
    /// stories; the other lists may be empty and then take their defaults (Story1.., master, similar
    /// to none, no splice, colour 0).
    /// </summary>
    public class tgkStoryInf
    {
        public tgkStoryInf(double baseElevation, int numberStories, List<double> storyHeights, List<string> storyNames,
            List<bool> isMasterStory, List<string> similarToStory, List<bool> spliceAbove, List<double> spliceHeight, List<int> color)
        {
            if (numberStories < 1) throw new ArgumentException("numberStories must be at least 1");
            BaseElevation = baseElevation;
            NumberStories = numberStories;
            StoryHeights = Fill(storyHeights, null, nameof(storyHeights), true);
            StoryNames = Fill(storyNames, i => "Story" + (i + 1), nameof(storyNames));
            IsMasterStory = Fill(isMasterStory, i => true, nameof(isMasterStory));
            SimilarToStory = Fill(similarToStory, i => "None", nameof(similarToStory));
            SpliceAbove = Fill(spliceAbove, i => false, nameof(spliceAbove));
            SpliceHeight = Fill(spliceHeight, i => 0.0, nameof(spliceHeight));
            Color = Fill(color, i => 0, nameof(color));
            double z = baseElevation;
            StoryElevations = StoryHeights.Select(h => z += h).ToList();
        }

        public double BaseElevation { get; }
        public int NumberStories { get; }
        public List<double> StoryHeights { get; }
        public List<string> StoryNames { get; }
        public List<bool> IsMasterStory { get; }
        public List<string> SimilarToStory { get; }
        public List<bool> SpliceAbove { get; }
        public List<double> SpliceHeight { get; }
        public List<int> Color { get; }

        /// <summary>The elevation of each story's top.</summary>
        public List<double> StoryElevations { get; }

        /// <summary>One value per story: the given ones, the one given for all (where allowed), or
        /// the defaults for none.</summary>
        List<T> Fill<T>(List<T> given, Func<int, T> fallback, string name, bool one = false)
        {
            int n = given?.Count ?? 0;
            if (n == NumberStories) return given.ToList();
            if (n == 1 && one) return Enumerable.Repeat(given[0], NumberStories).ToList();
            if (n == 0 && fallback != null) return Enumerable.Range(0, NumberStories).Select(fallback).ToList();
            throw new ArgumentException($"{name} has {n} values for {NumberStories} stories");
        }
    }
}

namespace TigerKinLib.TgkEntity.Define.Group
{
    /// <summary>A group of objects, known by its label.</summary>
    public class tgkGroup
    {
        public tgkGroup() { }
        public tgkGroup(string label) => Label = label;

        public string Label { get; set; }

        public override string ToString() => Label;
    }
}
