/*
 * Forwards the given user id to the App Center SDK as the current user.
 */
using Recognizer.Services.Interfaces;
using Microsoft.AppCenter;

namespace Recognizer.Services
{
    public class AppCenterService : IAppCenterService
    {
        public void SetUserId(string userId) => AppCenter.SetUserId(userId);
    }
}
