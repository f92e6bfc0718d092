package com.mireno.demo.config;

import org.springframework.context.annotation.Bean;
import org.springframework.context.annotation.Configuration;
import org.springframework.security.config.annotation.web.builders.HttpSecurity;
import org.springframework.security.web.SecurityFilterChain;

/** Sign-in: form login on /login with the user of application.properties; the login page and css are open to all. */
@Configuration
public class SecurityConfig {

	@Bean
	public SecurityFilterChain securityFilterChain(HttpSecurity http) throws Exception {
		http.authorizeHttpRequests(auth -> auth.requestMatchers("/login", "/css/**").permitAll().anyRequest().authenticated())
				.formLogin(login -> login.loginPage("/login"));
		return http.build();
	}
}
