/*
 * Event arguments carrying a list of tokens, replaceable through a public setter.
 */
using System;
using System.Collections.Generic;

namespace RCP
{
    public class Tokenargs : EventArgs
    {
        public Tokenargs(List<Token> tokenslist)
        {
            this.tokenslist = tokenslist;
        }

        public List<Token> tokenslist
        {
            get;
            set;
        }
    }
}
