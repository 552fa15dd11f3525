// Stand-in for the AxLIBADX ActiveX control of the USB digital I/O board (GPIO and Preferences).
// A device stand-in: it opens only a board that a test's own call to AddBoard has added, keeps
// the port directions and output lines set on it, and gives back the input lines a test sets.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace AxLIBADX
{
    public class AxLIBADX : Control, ISupportInitialize
    {
        /// <summary>One board's ports 0 to 3: directions, output lines and input lines.</summary>
        public sealed class Board
        {
            public readonly int[] Directions = new int[4];
            public readonly int[] Outputs = new int[4];
            public readonly int[] Inputs = new int[4];
        }

        static readonly Dictionary<string, Board> Boards = new Dictionary<string, Board>(StringComparer.OrdinalIgnoreCase);

        /// <summary>Makes a board answer Open under this name, e.g. "usb-pio:0" or "usb-pio:@serial".</summary>
        public static Board AddBoard(string deviceName)
        {
            lock (Boards)
            {
                if (!Boards.TryGetValue(deviceName, out var board)) Boards[deviceName] = board = new Board();
                return board;
            }
        }

        Board board;
        string lastError = "";

        public AxHost.State OcxState { get; set; }

        public bool Open(string deviceName)
        {
            lock (Boards) Boards.TryGetValue(deviceName ?? "", out board);
            lastError = board == null ? "No board found for '" + deviceName + "'" : "";
            return board != null;
        }

        public void Close() { board = null; }

        public string LastErrorString() { return lastError; }

        Board Opened => board ?? throw new InvalidOperationException(lastError = "No board is open");

        /// <summary>Direction mask of a port, VB's DigitalDirection(port).</summary>
        public PortDirections DigitalDirection => new PortDirections(this);

        /// <summary>One output line of a port, VB's DigitalOutLine(port, line).</summary>
        public OutputLines DigitalOutLine => new OutputLines(this);

        public int DigitalIn(int port) { return Opened.Inputs[port]; }

        public sealed class PortDirections
        {
            readonly AxLIBADX owner;
            internal PortDirections(AxLIBADX owner) { this.owner = owner; }
            public int this[int port] { get => owner.Opened.Directions[port]; set => owner.Opened.Directions[port] = value; }
        }

        public sealed class OutputLines
        {
            readonly AxLIBADX owner;
            internal OutputLines(AxLIBADX owner) { this.owner = owner; }
            public bool this[int port, int line]
            {
                get => (owner.Opened.Outputs[port] & (1 << line)) != 0;
                set { var o = owner.Opened.Outputs; o[port] = value ? o[port] | (1 << line) : o[port] & ~(1 << line); }
            }
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
