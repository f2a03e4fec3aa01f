/*
 * Lets the left mouse button drag this overlay's rectangles inside a CFviImageView, working in
 * image coordinates. AddMouseEventHandler must run first: it keeps the view, whose magnification
 * and scroll bars every coordinate conversion reads, and hooks the three handlers. Mouse down
 * picks a rectangle and records it, the gripped corner and the press point in MouseInfo. Each move
 * rewrites St and Ed from that state and repaints. Mouse up puts the corners in order and releases
 * the grip.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using FVIL.Data;
using FVIL.GDI;
using FVIL.Forms;

namespace BELLAZA.GDI
{
    /// <summary>
    /// マウスで図形を操作できるオーバーレイ。
    /// 矩形の角を左ボタンで掴むと大きさを、内側を掴むと位置を変える。座標は画像座標。
    /// </summary>
    public class FigureOverlay : CFviOverlay
    {
        /// <summary>掴んでいる図形の状態。</summary>
        public class MouseState
        {
            /// <summary>図形を掴んでいる間 true。</summary>
            public bool bGrip;
            public CFviGdiRectangle Figure;
            /// <summary>掴んでいる角（0: St, 1: 右上, 2: Ed, 3: 左下）、-1 は全体の移動。</summary>
            public int Corner = -1;
            /// <summary>
            /// Image point of the previous mouse event; only a whole-figure move reads it, as the
            /// origin of each step's offset.
            /// </summary>
            public CFviPoint Last;
        }

        /// <summary>角を掴める距離（画面ピクセル）。</summary>
        private const double GripDistance = 5;

        private CFviImageView m_view;

        public MouseState MouseInfo { get; } = new MouseState();

        public void AddMouseEventHandler(CFviImageView view)
        {
            m_view = view;
            view.MouseDown += OnMouseDown;
            view.MouseMove += OnMouseMove;
            view.MouseUp += OnMouseUp;
        }

        /// <summary>画面座標を画像座標に変換する（倍率とスクロールを考慮）。</summary>
        private CFviPoint ToImage(Point p)
        {
            // For example, at magnification 2 with the horizontal scroll bar at 100, screen x 50
            // maps to image x (50 + 100) / 2 = 75.
            double mag = m_view.Display.Magnification;
            return new CFviPoint((p.X + m_view.ScrollBarH.Value) / mag, (p.Y + m_view.ScrollBarV.Value) / mag);
        }

        private static CFviPoint[] Corners(CFviGdiRectangle rect)
        {
            // The order matches MouseState.Corner; index 1 is top-right only while St is the
            // top-left corner, which OnMouseUp restores after each drag.
            return new[] { rect.St, new CFviPoint(rect.Ed.X, rect.St.Y), rect.Ed, new CFviPoint(rect.St.X, rect.Ed.Y) };
        }

        private void OnMouseDown(object sender, MouseEventArgs e)
        {
            if (!Active || e.Button != MouseButtons.Left)
                return;
            CFviPoint p = ToImage(e.Location);
            // Turns the fixed screen distance into image units, so the grip area stays 5 screen
            // pixels at any zoom; at magnification 2 it is 2.5 image pixels.
            double grip = GripDistance / m_view.Display.Magnification;
            // Goes from the end of the list, so where figures overlap the one latest in Figures is
            // gripped.
            for (int i = Figures.Count - 1; i >= 0; i--)
            {
                CFviGdiRectangle rect = Figures[i] as CFviGdiRectangle;
                if (rect == null || !rect.Enable)
                    continue;
                CFviPoint[] corners = Corners(rect);
                // Gives the first corner within grip on both axes, or -1; in a rectangle small
                // enough for corners to share the grip area, the lower index wins.
                int corner = Array.FindIndex(corners, c => System.Math.Abs(c.X - p.X) <= grip && System.Math.Abs(c.Y - p.Y) <= grip);
                bool inside = p.X >= System.Math.Min(rect.St.X, rect.Ed.X) && p.X <= System.Math.Max(rect.St.X, rect.Ed.X)
                    && p.Y >= System.Math.Min(rect.St.Y, rect.Ed.Y) && p.Y <= System.Math.Max(rect.St.Y, rect.Ed.Y);
                if (corner >= 0 || inside)
                {
                    MouseInfo.bGrip = true;
                    MouseInfo.Figure = rect;
                    MouseInfo.Corner = corner;
                    MouseInfo.Last = p;
                    return;
                }
            }
        }

        private void OnMouseMove(object sender, MouseEventArgs e)
        {
            if (!MouseInfo.bGrip)
                return;
            CFviPoint p = ToImage(e.Location);
            CFviGdiRectangle rect = MouseInfo.Figure;
            // A corner drag moves only that corner to the pointer and keeps the opposite one
            // fixed; dragging past it reverses St and Ed until mouse up.
            switch (MouseInfo.Corner)
            {
                case 0: rect.St = p; break;
                case 1: rect.St = new CFviPoint(rect.St.X, p.Y); rect.Ed = new CFviPoint(p.X, rect.Ed.Y); break;
                case 2: rect.Ed = p; break;
                case 3: rect.St = new CFviPoint(p.X, rect.St.Y); rect.Ed = new CFviPoint(rect.Ed.X, p.Y); break;
                default:
                    // For example, Last (10,10) and p (13,8) shift both corners by (3,-2).
                    double dx = p.X - MouseInfo.Last.X, dy = p.Y - MouseInfo.Last.Y;
                    rect.St = new CFviPoint(rect.St.X + dx, rect.St.Y + dy);
                    rect.Ed = new CFviPoint(rect.Ed.X + dx, rect.Ed.Y + dy);
                    break;
            }
            MouseInfo.Last = p;
            m_view.Invalidate();
        }

        /// <summary>離したら掴みを終え、St が左上、Ed が右下になるよう揃える。</summary>
        private void OnMouseUp(object sender, MouseEventArgs e)
        {
            // The release of any button ends a grip, not only the left one.
            if (!MouseInfo.bGrip)
                return;
            CFviGdiRectangle rect = MouseInfo.Figure;
            // Both corners are read before either is written, because the new Ed needs the old St;
            // for example, St (40,10) and Ed (20,30) become St (20,10) and Ed (40,30).
            CFviPoint st = rect.St, ed = rect.Ed;
            rect.St = new CFviPoint(System.Math.Min(st.X, ed.X), System.Math.Min(st.Y, ed.Y));
            rect.Ed = new CFviPoint(System.Math.Max(st.X, ed.X), System.Math.Max(st.Y, ed.Y));
            MouseInfo.bGrip = false;
            MouseInfo.Figure = null;
        }
    }
}
