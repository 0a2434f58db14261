// Stand-in for ThoughtWorks.QRCode's QRCodeEncoder, written for this project (MyCODIInterop.createQR); QRCoder draws the symbol.
using System.Drawing;
using System.Text;
using QRCoder;

namespace ThoughtWorks.QRCode.Codec
{
    public class QRCodeEncoder
    {
        public enum ENCODE_MODE { BYTE }

        /// <summary>QRCoder picks the mode itself from the text; text outside the alphanumeric set goes in byte mode.</summary>
        public ENCODE_MODE QRCodeEncodeMode { get; set; }

        /// <summary>Pixels per module.</summary>
        public int QRCodeScale { get; set; }

        public Bitmap Encode(string content, Encoding encoding)
        {
            var eci = encoding is UTF8Encoding ? QRCodeGenerator.EciMode.Utf8 : QRCodeGenerator.EciMode.Default;
            using (var generator = new QRCodeGenerator())
            using (var data = generator.CreateQrCode(content, QRCodeGenerator.ECCLevel.M, false, false, eci))
                return new QRCoder.QRCode(data).GetGraphic(QRCodeScale);
        }
    }
}
