// Stand-in for the host API: EspritSort.SortUtility, the host's point sorter. Each method reorders
// the array of PointProfileSortItem in place.
using System;
using System.Collections.Generic;
using System.Linq;

namespace EspritSort
{
    public partial class SortUtility
    {
        private static List<PointProfileSortItem> Items(Array items) => items.Cast<PointProfileSortItem>().ToList();

        private static void Put(Array items, IEnumerable<PointProfileSortItem> sorted)
        {
            int i = items.GetLowerBound(0);
            foreach (var item in sorted.ToList()) items.SetValue(item, i++);
        }

        /// <summary>Nearest neighbour from the first item on.</summary>
        public void MinimalDistance(Array sortItems, object options)
        {
            var left = Items(sortItems);
            var result = new List<PointProfileSortItem>();
            if (left.Count == 0) return;
            var current = left[0];
            left.RemoveAt(0);
            result.Add(current);
            while (left.Count > 0)
            {
                var c = current;
                current = left.OrderBy(p => (p.X - c.X) * (p.X - c.X) + (p.Y - c.Y) * (p.Y - c.Y)).First();
                left.Remove(current);
                result.Add(current);
            }
            Put(sortItems, result);
        }

        public void ByCoordinate(Array sortItems, bool byX, bool ascending)
        {
            var items = Items(sortItems);
            Func<PointProfileSortItem, double> key = p => byX ? p.X : p.Y;
            Put(sortItems, ascending ? items.OrderBy(key) : items.OrderByDescending(key));
        }

        /// <summary>Rings of radialBandWidth about the center, inner first; by angle from startAngle within a ring.</summary>
        public void Spiral(Array sortItems, double centerX, double centerY, double radialBandWidth, double startAngle, bool clockwise)
        {
            Func<PointProfileSortItem, double> angle = p =>
            {
                double a = Math.Atan2(p.Y - centerY, p.X - centerX) - startAngle;
                if (clockwise) a = -a;
                a %= 2 * Math.PI;
                return a < 0 ? a + 2 * Math.PI : a;
            };
            Put(sortItems, Items(sortItems)
                .OrderBy(p => Math.Floor(Math.Sqrt((p.X - centerX) * (p.X - centerX) + (p.Y - centerY) * (p.Y - centerY)) / radialBandWidth))
                .ThenBy(angle));
        }

        /// <summary>Bands of stepOver along the secondary direction, run alternately along the primary direction.</summary>
        public void ZigZagVector(Array sortItems, double stepOver, double primaryX, double primaryY, double secondaryX, double secondaryY)
        {
            var items = Items(sortItems);
            if (items.Count == 0) return;
            Func<PointProfileSortItem, double> along = p => p.X * primaryX + p.Y * primaryY;
            Func<PointProfileSortItem, double> across = p => p.X * secondaryX + p.Y * secondaryY;
            double min = items.Min(across);
            var bands = items.GroupBy(p => Math.Floor((across(p) - min) / stepOver)).OrderBy(g => g.Key).ToList();
            var result = new List<PointProfileSortItem>();
            for (int i = 0; i < bands.Count; i++)
                result.AddRange(i % 2 == 0 ? bands[i].OrderBy(along) : bands[i].OrderByDescending(along));
            Put(sortItems, result);
        }

        public void ZigZagHorizontal(Array sortItems, double stepOver, espZigZagSortStartCorner startCorner)
        {
            bool right = startCorner == espZigZagSortStartCorner.espZigZagLowerRight || startCorner == espZigZagSortStartCorner.espZigZagUpperRight;
            bool upper = startCorner == espZigZagSortStartCorner.espZigZagUpperLeft || startCorner == espZigZagSortStartCorner.espZigZagUpperRight;
            ZigZagVector(sortItems, stepOver, right ? -1 : 1, 0, 0, upper ? -1 : 1);
        }

        public void ZigZagVertical(Array sortItems, double stepOver, espZigZagSortStartCorner startCorner)
        {
            bool right = startCorner == espZigZagSortStartCorner.espZigZagLowerRight || startCorner == espZigZagSortStartCorner.espZigZagUpperRight;
            bool upper = startCorner == espZigZagSortStartCorner.espZigZagUpperLeft || startCorner == espZigZagSortStartCorner.espZigZagUpperRight;
            ZigZagVector(sortItems, stepOver, 0, upper ? -1 : 1, right ? -1 : 1, 0);
        }
    }
}
