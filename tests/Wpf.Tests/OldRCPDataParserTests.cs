using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using RCP;
using Xunit;

namespace Wpf.Tests
{
    public class OldRCPDataParserTests
    {
        [Fact]
        public void ReadsFileOfOldRecords()
        {
            string path = Path.GetTempFileName();
            File.WriteAllLines(path, new[] { "0A1B2C3D4E;Kowalski;Jan$", "", "0A1B2C3D4F;Kowalski;Jan$", "1111111111;Nowak;Anna$" });
            // ParseOldRCPData opens a file dialog first; the parsing behind it takes the file's lines.
            var args = new object[] { null, null, new FileControl().ReadLinesFromFile(path) };
            typeof(OldRCPDataParser).GetMethod("ParseWorkersAndTokens", BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(new OldRCPDataParser(), args);
            File.Delete(path);
            var tokens = (List<Token>)args[0];
            var workers = (List<Worker>)args[1];

            Assert.Equal(new[] { "0A1B2C3D4E", "0A1B2C3D4F", "1111111111" }, tokens.Select(t => t.RFIDstring));
            Assert.Equal(2, workers.Count);
            Assert.Equal("Jan", workers[0].name);
            Assert.Equal("Kowalski", workers[0].surname);
            Assert.Same(tokens[0].worker, tokens[1].worker);
            Assert.Same(workers[1], tokens[2].worker);
        }

        // A line with a bad card number is left to the parser's catch, which hands it to ExceptionControl
        // and goes on. That handler shows a message box, which Mono cannot load, so the test reads the
        // catch clause instead of running it.
        [Fact]
        public void CatchesBadCardNumber()
        {
            var clause = typeof(OldRCPDataParser).GetMethod("ParseWorkersAndTokens", BindingFlags.NonPublic | BindingFlags.Instance)
                .GetMethodBody().ExceptionHandlingClauses.Single(c => c.Flags == ExceptionHandlingClauseOptions.Clause);
            Assert.True(clause.CatchType.IsInstanceOfType(Record.Exception(() => new Token("0A1B2C3D4G", 0, ""))));
        }
    }
}
