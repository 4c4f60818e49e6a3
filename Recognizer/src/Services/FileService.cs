/*
 * Deletes the file at the given path by calling File.Delete directly.
 */
using System.IO;
using System.Reactive;
using System.Reactive.Linq;

using Recognizer.Services.Interfaces;

namespace Recognizer.Services
{
    public class FileService : IFileService
    {
        public void Delete(string path)
        {
            File.Delete(path);
        }
    }
}
