/*
 * Checks that ServiceManager hands out the same folder service on repeat requests and that user
 * and central point settings persist. Values stored through one ServiceManager are read back
 * through a new one. The central point entry added here is removed again in finally.
 */
using System;
using System.IO;
using System.Linq;
using BICoreModels;
using BICoreModels.BusinessEntities;
using Dratalia.Interfaces;
using Dratalia.Services;
using Xunit;

namespace Dratalia.Services.Tests
{
    public class ServiceManagerTests
    {
        [Fact]
        public void FactoryLoadsTheSettingsAndFolderServicesWhoseSettingsAreSavedAndReadBack()
        {
            var serviceManager = new ServiceManager();
            var folders = serviceManager.GetService<ILocalDirectoriesManager>();
            Assert.True(Directory.Exists(folders.MyDocumentsDirectory()));
            Assert.Same(folders, serviceManager.GetService<ILocalDirectoriesManager>());

            // A GUID suffix makes the value unique, so a match can only come from this run's
            // store.
            string language = "lang-" + Guid.NewGuid();
            serviceManager.GetService<IUserSettingsManager>().StoreSetting(UserSettingTypes.Language, language);
            Assert.Equal(language, new ServiceManager().GetService<IUserSettingsManager>().GetSetting(UserSettingTypes.Language));

            string path = "cp-" + Guid.NewGuid();
            var centralPoints = serviceManager.GetService<ICentralPointSettingsManager>();
            centralPoints.Add(new CentralPointSettingsEntity { Path = path, Description = "Test", WebURL = "http://127.0.0.1:1/", Username = "user" }, "key1");
            try
            {
                // Single also fails if the path was stored twice. The key passed to Add comes back
                // as the entry's ID.
                var read = new ServiceManager().GetService<ICentralPointSettingsManager>().LoadSettings().Single(s => s.Path == path);
                Assert.Equal("http://127.0.0.1:1/", read.WebURL);
                Assert.Equal("key1", read.ID);
            }
            finally
            {
                centralPoints.Remove(path);
            }
        }
    }
}
