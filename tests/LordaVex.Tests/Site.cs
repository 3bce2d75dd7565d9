/*
 * Shared helpers for tests that run against one database and one running site. Sql sends
 * parameterized statements through LigacaoFastOLEDB. SignIn posts an employee number to login.ashx
 * and returns a client whose cookie container holds the session. Get uses that client and fails
 * the test on any non-success status. Parallel test runs are turned off for the assembly because
 * every test shares this state.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using LordaVex.DAL.OLEDB;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace LordaVex.Tests
{
    /// <summary>The test database (App.config) and the test site that run.sh test starts on it.</summary>
    public static class Site
    {
        /// <summary>
        /// SITE_URL overrides the local default address.
        /// </summary>
        public static readonly string Url = Environment.GetEnvironmentVariable("SITE_URL") ?? "http://127.0.0.1:8081/";

        public static void Sql(string sql, params object[] values)
        {
            LigacaoFastOLEDB.FastExecNonQuery(sql, values);
        }

        /// <summary>A client signed in through the sign-in stand-in as employee numero.</summary>
        public static HttpClient SignIn(long numero)
        {
            // Redirects are turned off so the 302 from login is seen directly, and the cookie
            // container keeps the session for later Get calls.
            HttpClient client = new HttpClient(new HttpClientHandler { CookieContainer = new CookieContainer(), AllowAutoRedirect = false }) { BaseAddress = new Uri(Url) };
            HttpResponseMessage response = client.PostAsync("login.ashx", new FormUrlEncodedContent(new Dictionary<string, string> { { "NumeroEmpregado", numero.ToString() } })).Result;
            Assert.Equal(HttpStatusCode.Found, response.StatusCode);
            return client;
        }

        public static string Get(this HttpClient client, string path)
        {
            HttpResponseMessage response = client.GetAsync(path).Result;
            string html = response.Content.ReadAsStringAsync().Result;
            // The page body becomes the failure message, so server errors show in test output.
            Assert.True(response.IsSuccessStatusCode, html);
            return html;
        }
    }
}
