using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace TinyPG
{
    /// <summary>
    /// Cuts the input into the grammar's terminals. Each terminal is a pattern that must match at
    /// the start of the rest of the input; of the expected terminals that match, the longest wins,
    /// and on a tie the one listed first.
    /// </summary>
    public class Scanner
    {
        private string input;
        private int position;
        private readonly Dictionary<TokenType, Regex> patterns = new Dictionary<TokenType, Regex>();

        /// <summary>
        /// The catalogue's chain codes the grammar was generated for, in the order of Get1 to Get6.
        /// </summary>
        internal static readonly string[] Codes = { "CEGEFGHAGA", "CECACEFGA", "DACEDEGAB", "DEGHFGAB", "DFAGHACA", "CEGA" };

        /// <summary>
        /// Tokens passed over without being handed to the parser. The grammar has no terminal to
        /// skip, so a parse leaves it empty.
        /// </summary>
        public List<Token> Skipped;

        public Scanner()
        {
            patterns.Add(TokenType.eof, new Regex(@"^$"));
            for (int i = 0; i < Codes.Length; i++)
                AddCode(i + 1, Codes[i]);
        }

        /// <summary>
        /// The terminals of catalogue code i: ti is the digit i, ti_k the k-th letter of the code
        /// once or more, and xi any one character or none.
        /// </summary>
        private void AddCode(int i, string code)
        {
            patterns.Add(TerminalType("t" + i), new Regex("^" + i));
            for (int k = 0; k < code.Length; k++)
                patterns.Add(TerminalType("t" + i + "_" + (k + 1)), new Regex("^" + code[k] + "+"));
            patterns.Add(TerminalType("x" + i), new Regex("^.?"));
        }

        private static TokenType TerminalType(string name)
        {
            return (TokenType)Enum.Parse(typeof(TokenType), name);
        }

        public void Init(string input)
        {
            this.input = input;
            position = 0;
            Skipped = new List<Token>();
        }

        /// <summary>
        /// An empty token of the given type at the current position, for a rule's node; its range
        /// grows as the rule takes tokens.
        /// </summary>
        public Token GetToken(TokenType type)
        {
            return new Token(type, position, position, "");
        }

        /// <summary>
        /// The next token of the expected types, without taking it. When none matches, the token
        /// holds the next character (none at the end) and its type is Start, which no terminal
        /// has, so every check of the parser fails on it.
        /// </summary>
        public Token LookAhead(params TokenType[] expected)
        {
            string rest = input.Substring(position);
            Token token = new Token(TokenType.Start, position, position + Math.Min(1, rest.Length), rest.Substring(0, Math.Min(1, rest.Length)));
            int longest = -1;

            foreach (TokenType type in expected)
            {
                Match match = patterns[type].Match(rest);
                if (match.Success && match.Length > longest)
                {
                    longest = match.Length;
                    token = new Token(type, position, position + match.Length, match.Value);
                }
            }
            return token;
        }

        /// <summary>
        /// Takes the next token of the expected types. A token that matched none is not taken.
        /// </summary>
        public Token Scan(params TokenType[] expected)
        {
            Token token = LookAhead(expected);
            if (token.Type != TokenType.Start)
                position += token.Length;
            return token;
        }
    }
}
