/*
 * Builds a temporary install folder whose path file names a share folder, then writes an update
 * number into each folder. It checks IsBusinessFileAggiornato for a newer, an equal and an
 * unreadable share number. Dispose removes the whole tree.
 */
using System;
using System.IO;
using Lanveren.BusinessObject.Utilities;
using Xunit;

namespace BusinessFile.Tests
{
    public class ControlloAggiornamentoTests : IDisposable
    {
        /// <summary>
        /// xUnit makes a new instance for each test, so each test gets its own root.
        /// </summary>
        private readonly string _root = Path.Combine(Path.GetTempPath(), "bfagg_" + Guid.NewGuid().ToString("N"));
        private readonly string _install;
        private readonly string _share;

        public ControlloAggiornamentoTests()
        {
            _install = Path.Combine(_root, "install");
            _share = Path.Combine(_root, "share");
            Directory.CreateDirectory(_install);
            Directory.CreateDirectory(_share);
            // The path file holds the share folder followed by a newline.
            File.WriteAllText(Path.Combine(_install, "VELTADEXPathAggiornamenti.txt"), _share + Environment.NewLine);
        }

        public void Dispose() => Directory.Delete(_root, true);

        /// <summary>
        /// Each number is written as the whole text of its file.
        /// </summary>
        private void Numeri(string locale, string share)
        {
            File.WriteAllText(Path.Combine(_install, "VELTADEXAggNumber.txt"), locale);
            File.WriteAllText(Path.Combine(_share, "VELTADEXAggNumber.txt"), share);
        }

        [Fact]
        public void NewerNumberOnShareMeansNotUpToDate()
        {
            Numeri("41", "42");
            // 41 locally and 42 on the share means the share is newer, so the install is not up to
            // date.
            Assert.False(ClsControlloAggiornamento.IsBusinessFileAggiornato(_install));
        }

        [Fact]
        public void SameNumberMeansUpToDate()
        {
            Numeri("42", "42");
            Assert.True(ClsControlloAggiornamento.IsBusinessFileAggiornato(_install));
        }

        [Fact]
        public void UnreadableNumberCountsAsUpToDate()
        {
            Numeri("41", "not a number");
            // A share number that does not parse yields true rather than an error.
            Assert.True(ClsControlloAggiornamento.IsBusinessFileAggiornato(_install));
        }
    }
}
