using System;
using System.Collections.Generic;

namespace TinyPG
{
    public enum TokenType
    {
        // Rules. Start comes first: the scanner gives its type to a token that matched no
        // expected terminal.
        Start, Get1, Get2, Get3, Get4, Get5, Get6, N1_1, N1_1X, N1_2, N1_2X, N1_3, N1_3X, N1_4,
        N1_4X, N1_5, N1_5X, N1_6, N1_6X, N1_7, N1_7X, N1_8, N1_8X, N1_9, N1_9X, N1_10, N1_10X1,
        N1_10X2, N2_1, N2_1X, N2_2, N2_2X, N2_3, N2_3X, N2_4, N2_4X, N2_5, N2_5X, N2_6, N2_6X,
        N2_7, N2_7X, N2_8, N2_8X, N2_9, N2_9X1, N2_9X2, N3_1, N3_1X, N3_2, N3_2X, N3_3, N3_3X,
        N3_4, N3_4X, N3_5, N3_5X, N3_6, N3_6X, N3_7, N3_7X, N3_8, N3_8X, N3_9, N3_9X1, N3_9X2,
        N4_1, N4_1X, N4_2, N4_2X, N4_3, N4_3X, N4_4, N4_4X, N4_5, N4_5X, N4_6, N4_6X, N4_7, N4_7X,
        N4_8, N4_8X1, N4_8X2, N5_1, N5_1X, N5_2, N5_2X, N5_3, N5_3X, N5_4, N5_4X, N5_5, N5_5X,
        N5_6, N5_6X, N5_7, N5_7X, N5_8, N5_8X1, N5_8X2, N6_1, N6_1X, N6_2, N6_2X, N6_3, N6_3X,
        N6_4, N6_4X1, N6_4X2,

        // Terminals
        eof, t1, t1_1, t1_2, t1_3, t1_4, t1_5, t1_6, t1_7, t1_8, t1_9, t1_10, x1, t2, t2_1, t2_2,
        t2_3, t2_4, t2_5, t2_6, t2_7, t2_8, t2_9, x2, t3, t3_1, t3_2, t3_3, t3_4, t3_5, t3_6, t3_7,
        t3_8, t3_9, x3, t4, t4_1, t4_2, t4_3, t4_4, t4_5, t4_6, t4_7, t4_8, x4, t5, t5_1, t5_2,
        t5_3, t5_4, t5_5, t5_6, t5_7, t5_8, x5, t6, t6_1, t6_2, t6_3, t6_4, x6
    }

    /// <summary>
    /// A terminal taken from the input, or the range of the input a rule covers.
    /// </summary>
    public class Token
    {
        public TokenType Type;
        public string Text;
        public int StartPos;
        private int endPos;

        public Token(TokenType type, int startPos, int endPos, string text)
        {
            Type = type;
            StartPos = startPos;
            this.endPos = endPos;
            Text = text;
        }

        public int Length
        {
            get { return endPos - StartPos; }
        }

        /// <summary>
        /// Widens this token's range so that it covers the given token too.
        /// </summary>
        public void UpdateRange(Token token)
        {
            if (token.StartPos < StartPos)
                StartPos = token.StartPos;
            if (token.endPos > endPos)
                endPos = token.endPos;
        }

        public override string ToString()
        {
            return Type + " '" + Text + "'";
        }
    }

    public class ParseNode
    {
        public List<ParseNode> Nodes = new List<ParseNode>();
        public Token Token;
        public string Text;

        protected ParseNode(Token token, string text)
        {
            Token = token;
            Text = text;
        }

        public ParseNode CreateNode(Token token, string text)
        {
            return new ParseNode(token, text);
        }

        /// <summary>
        /// The value the grammar's action gives this node: Get i returns catalogue code i, and
        /// Start the value of the Get it holds, or "" when it holds none. Other nodes have none.
        /// </summary>
        internal object GetValue()
        {
            switch (Token.Type)
            {
                case TokenType.Start:
                    foreach (ParseNode node in Nodes)
                    {
                        object value = node.GetValue();
                        if (value != null)
                            return value;
                    }
                    return "";
                case TokenType.Get1:
                case TokenType.Get2:
                case TokenType.Get3:
                case TokenType.Get4:
                case TokenType.Get5:
                case TokenType.Get6:
                    return Scanner.Codes[Token.Type - TokenType.Get1];
                default:
                    return null;
            }
        }
    }

    /// <summary>
    /// The root of a parse: Parse adds the Start node under it.
    /// </summary>
    public class ParseTree : ParseNode
    {
        public ParseErrors Errors = new ParseErrors();
        public List<Token> Skipped;

        public ParseTree() : base(new Token(TokenType.Start, 0, 0, ""), "ParseTree")
        {
        }

        /// <summary>
        /// The value of the first Start node.
        /// </summary>
        public object Eval()
        {
            return Nodes[0].GetValue();
        }
    }

    public class ParseError
    {
        public string Message;
        public int Code;
        public int Line;
        public int Column;
        public int Position;
        public int Length;

        public ParseError(string message, int code, int line, int column, int position, int length)
        {
            Message = message;
            Code = code;
            Line = line;
            Column = column;
            Position = position;
            Length = length;
        }
    }

    public class ParseErrors : List<ParseError>
    {
    }

    /// <summary>
    /// The codes of ParseError: a terminal other than the one a rule expects, and a token that
    /// starts none of a rule's alternatives.
    /// </summary>
    public static class ErrorLevel
    {
        public const int Structure = 0x1001;
        public const int NotLL1Rule = 2;
    }
}
